using System.Collections.Generic;

namespace Belnera
{
    /// <summary>
    /// The settings that a Salience session starts with.
    /// </summary>
    public class SalienceStartup
    {
        public string sDataDirectory;
        public string sUserDirectory;
        public string sLogPath;
        public SALIENCE_MODE nMode;
    }

    /// <summary>
    /// A named entity found in the prepared text.
    /// </summary>
    public class SalienceEntity
    {
        public string sNormalizedForm;
        public string sType;
        public string sLabel;
        public float fSentimentScore;
        public List<SalienceMention> Mentions = new List<SalienceMention>();
    }

    /// <summary>
    /// One mention of an entity: its phrase, its mention type and a score from 0 to 100.
    /// </summary>
    public class SalienceMention
    {
        public SaliencePhrase Phrase;
        public int nType;
        public float fScore;
    }

    /// <summary>
    /// A stretch of the prepared text, at a character offset and length.
    /// </summary>
    public class SaliencePhrase
    {
        public string sText;
        public int nChar;
        public int nCharLength;
    }

    public class SalienceSentiment
    {
        public float fScore;
    }
}
