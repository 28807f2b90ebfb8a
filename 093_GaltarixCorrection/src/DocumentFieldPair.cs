using System;
using System.Threading;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Correction
{
    /// <summary>
    /// One field of one document that the operator corrects: its OCR text as loaded, its characters that the
    /// recognition rejected, and what happened to it in this session (changed, validated, forced).
    /// </summary>
    public class DocumentFieldPair
    {
        private readonly CscXDocument _document;
        private readonly CscXDocField _field;
        private readonly CscClass _extractionClass;
        private readonly int _statisticsIndex;
        private readonly string _ocrText;
        private bool _unconfident;
        private bool _supportHighAvailability = true;
        private int _maxRetrySeconds = 10;
        private int _milliSecondsBetweenTries = 100;

        /// <summary>
        /// A field counts as unconfident when a character of it is rejected, or when it has no characters and the
        /// engine did not find it valid.
        /// </summary>
        public DocumentFieldPair(CscXDocument document, CscXDocField field, CscClass extractionClass, int statisticsIndex)
        {
            _document = document;
            _field = field;
            _extractionClass = extractionClass;
            _statisticsIndex = statisticsIndex;
            _ocrText = field.Text;
            CscXDocChars chars = field.Chars;
            bool rejected = false;
            for (int i = 0; i < chars.Count && !rejected; i++)
                rejected = chars[i].IsRejected;
            _unconfident = rejected || (chars.Count == 0 && !field.Valid);
            NeedsCorrection = _unconfident;
        }

        public CscXDocument Document { get { return _document; } }
        public CscXDocField Field { get { return _field; } }
        public CscClass ExtractionClass { get { return _extractionClass; } }
        public int StatisticsIndex { get { return _statisticsIndex; } }

        /// <summary>The list that holds the pair (set when it is added to one).</summary>
        public DocumentFieldPairs Owner { get; set; }

        /// <summary>The field's text as the recognition gave it, which "insert OCR value" brings back.</summary>
        public string OcrText { get { return _ocrText; } }

        /// <summary>The field still holds rejected characters that the operator has not corrected or accepted.</summary>
        public bool hasUnconfident { get { return _unconfident; } }

        /// <summary>The field was unconfident when loaded and has not yet been shown to the operator and left.</summary>
        public bool NeedsCorrection { get; set; }

        public bool HasBeenChanged { get; set; }
        public bool HasBeenValidated { get; set; }
        public bool FailedValidation { get; set; }
        public bool isForced { get; set; }

        /// <summary>The field's text was changed since the document was last saved.</summary>
        public bool isDirty { get; set; }

        /// <summary>The keystrokes that the operator spent on the field.</summary>
        public int KeyStrokes { get; set; }

        public void SetHASettings(bool SupportHighAvailability, int MaxRetrySeconds, int MilliSecondsBetweenTries)
        {
            _supportHighAvailability = SupportHighAvailability;
            _maxRetrySeconds = MaxRetrySeconds;
            _milliSecondsBetweenTries = MilliSecondsBetweenTries;
        }

        /// <summary>
        /// Writes the operator's text into the field: the field's characters count as corrected, the field as
        /// changed and dirty. The same text again changes nothing.
        /// </summary>
        public void SetText(string text)
        {
            if (text == _field.Text) return;
            _field.Text = text;
            HasBeenChanged = true;
            isDirty = true;
            HasBeenValidated = false;
            AcceptCharacters();
        }

        /// <summary>
        /// Validates the field as it stands: it fails while it still holds unconfident characters (neither
        /// corrected nor accepted); a field that passes is valid in its document.
        /// </summary>
        public bool validateField()
        {
            HasBeenValidated = true;
            NeedsCorrection = false;
            FailedValidation = _unconfident;
            if (!FailedValidation) _field.Valid = true;
            if (Owner != null) Owner.setDocumentDirty(_document, true);
            return !FailedValidation;
        }

        /// <summary>The operator confirms the field's text as it is: its rejected characters are accepted.</summary>
        public void AcceptCharacters()
        {
            CscXDocChars chars = _field.Chars;
            for (int i = 0; i < chars.Count; i++)
                chars[i].IsRejected = false;
            _unconfident = false;
        }

        /// <summary>
        /// Saves the field's document to its file; with high availability a failing save is tried again until
        /// the retry time has passed.
        /// </summary>
        public void SaveDocument()
        {
            DateTime start = DateTime.Now;
            while (true)
            {
                try
                {
                    _document.Save();
                    return;
                }
                catch (Exception)
                {
                    if (!_supportHighAvailability || (DateTime.Now - start).TotalSeconds > _maxRetrySeconds)
                        throw;
                    Thread.Sleep(_milliSecondsBetweenTries);
                }
            }
        }
    }
}
