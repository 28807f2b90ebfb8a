/*
 * Declares managed mirrors of native records and one native callback signature, so startup
 * settings and text-analysis results can cross the interop boundary. Each struct is marshaled by
 * field order, so field order and types must match the native definitions exactly; adding,
 * removing or reordering a field shifts every later offset. Most list structs pair a typed pointer
 * to the first element with an Int32 count, and many records embed other lists and records by
 * value, so their size grows with what they contain. Native strings are kept as IntPtr fields and
 * stay raw addresses until decoded with Marshal helpers. IntPtr and pointer fields take 4 bytes in
 * a 32-bit process and 8 in a 64-bit one, so sizes and padding differ between the two.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;

namespace Belnera
{
    /// <summary>
    /// The values are set explicitly, so reordering the members does not change what a cast to an
    /// integer gives: 0 for DEFAULT and 1 for SHORTFORM.
    /// </summary>
    public enum SALIENCE_MODE
    {
        DEFAULT = 0,
        SHORTFORM = 1
    };

    /// <summary>
    /// The ByValTStr fields are fixed character buffers stored inside the struct, not pointers;
    /// with the default ANSI character set each takes one byte per character. On 64-bit the
    /// marshaled size is 1568: 1024 + 4 bytes, 4 bytes of padding to align acLogPath, 8 for the
    /// pointer, 520 for the two paths and 4 for nMode, rounded up to a multiple of 8.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceStartup
    {
        /// <summary>
        /// A managed string longer than SizeConst minus one characters is cut short when marshaled
        /// so the terminating null still fits; a 1030-character string yields 1023 characters.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 1024)]
        public String acError;
        public Int32 nStartupLog;
        /// <summary>
        /// Unlike the buffers around it, this is a pointer, so the path text lives outside the
        /// struct and must stay allocated for as long as native code may read it.
        /// </summary>
        public IntPtr acLogPath;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public String acDataDirectory;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
        public String acUserDirectory;
        public Int32 nMode;
    }

    
    /// <summary>
    /// Has no StructLayout attribute, but C# structs are sequential by default, so it lays out like
    /// the others; pRows points to an array of untyped addresses rather than to typed records.
    /// </summary>
    internal struct umSalienceRowList
    {
        public Int32 nRowCount;
        public unsafe IntPtr* pRows;
    }

    /// <summary>
    /// Pointer arithmetic on pTokens steps by the size of umSalienceWord and on pChunks by the size
    /// of umSalienceChunk, so each pointer must really address an array of its own type.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSentence
    {
        public umSalienceWord* pTokens;
        public umSalienceChunk* pChunks;
        public Int32 nLength;
        public Int32 nChunkCount;
        public Int32 nSubjective;
        public Int32 nPolar;
        public Int32 nImperative;
        public Int32 nSummaryRank;
        public IntPtr acText; // char *
        public float fSentiment;
    }


    /// <summary>
    /// With nine Int32 fields after acText, acNegator starts at offset 44 on 32-bit but needs 4
    /// bytes of padding to start at 48 on 64-bit, giving total sizes of 60 and 72 bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSaliencePhrase
    {
        public IntPtr acText; // char *
        public Int32 nDocument;
        public Int32 nSentence;
        public Int32 nWord;
        public Int32 nLength;
        public Int32 nByte;
        public Int32 nByteLength;
        public Int32 nChar;
        public Int32 nCharLength;
        public Int32 nIsNegated;
        public IntPtr acNegator; // char *
        public Int32 nType; // enum SALIENCE_MENTION_TYPE
        public Int32 nSection;
        public Int32 nRow;
        public Int32 nColumn;
    }


    /// <summary>
    /// Indexing through pPhrases is unchecked, so an index i must stay below nLength; the same rule
    /// holds for every pointer-plus-count list below.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSaliencePhraseList
    {
        public umSaliencePhrase* pPhrases;
        public Int32 nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceChunk
    {
        public umSalienceWord* pTokens;
        public Int32 nLength;
        public IntPtr acLabel; // char *
        public Int32 nSentence;
        public float fSentiment;
    }

    /// <summary>
    /// The four list fields are embedded by value, each a pointer plus count, so the entity carries
    /// addresses of its mentions, themes, sentiment phrases and topics rather than copies of them.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceEntity
    {
        public IntPtr acNormalizedForm; // char *
        public IntPtr acType; // char *
        public IntPtr acLabel; // char *
        public float fSentimentScore;
        public Int32 nEvidence;
        public Int32 nConfident;
        public Int32 nAbout;
        public IntPtr acSummary; // char *
        public umSalienceMentionList oMentions;
        public umSalienceThemeList oThemes;
        public umSalienceSentimentPhraseList oSentimentPhrases;
        public umSalienceTopicList oTopics;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceEntityList
    {
        public umSalienceEntity* pEntities;
        public Int32 nLength;
    }

    /// <summary>
    /// Wraps a single string pointer, so an array of these has the same layout as an array of plain
    /// char pointers.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umBasicLabel
    {
        public IntPtr acLabel; //  char *
    }
    
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umBasicLabelList
    {
        public umBasicLabel* oLabels;
        public Int32 nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umBasicSentimentRule
    {
        public IntPtr acText; //  char *
        /// <summary>
        /// Unlike the Int32 type fields elsewhere, eSentiment is pointer-sized, so it takes 8 bytes
        /// on 64-bit and shifts acRuleID accordingly.
        /// </summary>
        public IntPtr eSentiment;
        public IntPtr acRuleID; //  char *
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umBasicSentimentRuleList
    {
        public umBasicSentimentRule* oSentimentRules;
        public Int32 nLength;
    }

    /// <summary>
    /// pChildren is an untyped address, so reading it means choosing the target type where it is
    /// used; the three lists after it are embedded by value.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceTopic
    {
        public IntPtr acTopic; //  char *
        public Int32 nHits;
        public float fScore;
        public float fSentiment;
        public IntPtr acAdditional; //  char *
        public Int32 nType;
        public IntPtr pChildren;
        public umSalienceEntityList oEntities;
        public umSaliencePhraseList oMentions;
        public umSalienceSentimentPhraseList oSentimentPhrases;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceTopicList
    {
        public umSalienceTopic* pTopics;
        public Int32 nLength;
    }

    /// <summary>
    /// Three of the five embedded lists are phrase lists told apart only by position, so swapping
    /// oMentions, oChildMentions or oRelatedMentions would change which native data each field
    /// reads.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceTheme
    {
        public IntPtr acTheme; // char *
        public IntPtr acStemmedTheme; // char *
        public IntPtr acNormalizedTheme; // char *
        public Int32 nThemeType;
        public float fScore;
        public float fSentiment;
        public Int32 nEvidence;
        public Int32 nAbout;
        public IntPtr acSummary; //  char *
        public umSaliencePhraseList oMentions;
        public umSalienceTopicList oTopics;
        public umSalienceAlternateThemeList oAlternateThemes;
        public umSaliencePhraseList oChildMentions;
        public umSaliencePhraseList oRelatedMentions;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceAlternateTheme
    {
        public IntPtr acAlternateTheme; // char *
        public float fScore;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceAlternateThemeList
    {
        public umSalienceAlternateTheme* pAlternateThemes; // Pointer to the underlying array
        public Int32 nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceThemeList
    {
        public umSalienceTheme* pThemes; // Pointer to the underlying array
        public Int32 nLength;
    }
    
    /// <summary>
    /// Embeds a whole umSaliencePhrase rather than a pointer to one, so on 64-bit it takes the
    /// phrase's 72 bytes plus 8 for nType and fScore, 80 in total.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceMention
    {
        public umSaliencePhrase oPhrase;
        public Int32 nType; // enum SALIENCE_ENTITY_MENTION_TYPE
        public float fScore;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceMentionList
    {
        public umSalienceMention* pMentions;
        public Int32 nLength;
    }

    /// <summary>
    /// The phrase sits by value at the start of the record, so its fields share the record's
    /// starting address, and oSupportingPhrases addresses further phrases.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSentimentPhrase
    {
        public umSaliencePhrase oPhrase;
        public float fScore;
        public Int32 nType;
        public IntPtr acSource; // char *
        public Int32 nModified;
        public umSaliencePhraseList oSupportingPhrases;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSentimentPhraseList
    {
        public umSalienceSentimentPhrase* pPhrases;
        public Int32 nLength;
    }

    

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSentimentModel
    {
        /// <summary>
        /// int and Int32 are the same 32-bit type, so the mix of spellings in these structs does
        /// not change layout.
        /// </summary>
        public int nBest;
        public float fPositive;
        public float fNegative;
        public float fMixed;
        public float fNeutral;
        public IntPtr acModelName; // char *
    }

    /// <summary>
    /// The models come as a bare typed pointer with a separate int count rather than a list struct;
    /// indexing pModel is unchecked in the same way as the list structs.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSentimentResult
    {
        public float fScore;
        public umSalienceSentimentPhraseList oPhrases;
        public umSalienceSentimentModel* pModel;
        public int nModelCount;
        public umSalienceTopicList oEmotions;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceToken
    {
        public IntPtr acToken; // char *
        public int nCount;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceTokenList
    {
        public umSalienceToken* pTokens;
        public Int32 nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceWord
    {

        public IntPtr acToken; // char *
        public IntPtr acPOSTag; // char *
        public IntPtr acStem; // char *
        public Int32 nInvert;
        public float fSentiment;
        public Int32 nSentimentType;
        public IntPtr acEntityType; // char *
        public Int32 nId;
        public Int32 nSecondaryId;
        public Int32 nPostFixed;
        public Int32 nByte;  // The byte offset into the document, not to the array.
        public Int32 nByteLength;
        /// <summary>
        /// Where a character takes more than one byte, the two offsets diverge: after one two-byte
        /// character, a word's nByte is one more than its nChar.
        /// </summary>
        public Int32 nChar;  // The character offset into the document, not to the array
        public Int32 nCharLength;
    }


    /// <summary>
    /// The nine token lists are embedded by value ahead of pSentences, so its offset depends on all
    /// of them: on 64-bit, 20 bytes of counts, 4 of padding and nine 16-byte lists put it at offset
    /// 168.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSection
    {
        public Int32 nWordCount;
        public Int32 nSentenceCount;
        public Int32 nObjectiveCount;
        public Int32 nSubjectiveCount;
        public Int32 nParsedCount;
        public umSalienceTokenList oTermFrequency;
        public umSalienceTokenList oTaggedTermFrequency;
        public umSalienceTokenList oBiGrams;
        public umSalienceTokenList oTaggedBiGrams;
        public umSalienceTokenList oTriGrams;
        public umSalienceTokenList oTaggedTriGrams;
        public umSalienceTokenList oQuadGrams;
        public umSalienceTokenList oNegators;
        public umSalienceTokenList oIntensifiers;
        public umSalienceSentence* pSentences;
        public IntPtr acInternalRepresentation; // char *
        public IntPtr acFingerprint; // char *
        public umSalienceRowList oRows;
        public IntPtr acHeader; // char *
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceDocumentDetails
    {
        public Int32 nSectionCount;
        /// <summary>
        /// oSections is an untyped address, so reaching the sections means casting it to
        /// umSalienceSection* or marshaling each element.
        /// </summary>
        public IntPtr oSections;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceDocument
    {
        public Int32 nSentenceCount;
        public umSalienceSentence* pSentences;
    }


    /// <summary>
    /// Counts and phrase lists come in matching sets for all, positive, negative and neutral
    /// mentions, kept in that order in memory.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceFacet
    {
        public IntPtr acFacet; // char *
        public IntPtr acSubFacetList; // char *
        public Int32 nCount;
        public Int32 nPositiveCount;
        public Int32 nNegativeCount;
        public Int32 nNeutralCount;
        public umSalienceAttribute* pAttributes;
        public Int32 nSubjectLength;
        public umSaliencePhraseList oMentions;
        public umSaliencePhraseList oPositiveMentions;
        public umSaliencePhraseList oNegativeMentions;
        public umSaliencePhraseList oNeutralMentions;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceFacetList
    {
        public umSalienceFacet* pFacetList;
        public Int32 nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceAttribute
    {
        public IntPtr acAttribute; // char *
        public Int32 nCount;
        public Int32 nPositiveCount;
        public Int32 nNegativeCount;
        public Int32 nNeutralCount;
        public umSaliencePhraseList oMentions;
        public umSaliencePhraseList oPositiveMentions;
        public umSaliencePhraseList oNegativeMentions;
        public umSaliencePhraseList oNeutralMentions;

    }


    /// <summary>
    /// Besides the four string pointers, three whole umSalienceChunk records are embedded by value,
    /// so this struct's size includes three chunks.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceIntention
    {
        public IntPtr acWhat; // char *
        public IntPtr acWho; // char *
        public IntPtr acEvidence; // char *
        public IntPtr acType; // char *
        public umSalienceChunk oWhat;
        public umSalienceChunk oWho;
        public umSalienceChunk oEvidence;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceIntentionList
    {
        public umSalienceIntention* pIntentions;
        public int nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceRelation
    {
        public umSalienceEntityList oEntities;
        public IntPtr acType; // char *
        public float fConfidence;
        public IntPtr acExtra; // char *
        public IntPtr acReference; // char *
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceRelationList
    {
        public umSalienceRelation* pRelations;
        public Int32 nLength;
    }

    /// <summary>
    /// Embeds two complete entities and a complete theme by value, so each step over pOpinions in
    /// the list below moves past all three.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceOpinion
    {
        public umSalienceEntity oSpeaker;
        public umSalienceEntity oEntityTopic;
        public umSalienceTheme oThemeTopic;
        public IntPtr acQuotation; // char *
        public float fSentiment;
        public Int32 nHasTheme;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceOpinionList
    {
        public umSalienceOpinion* pOpinions;
        public Int32 nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSummaryResult
    {
        public IntPtr acSummary; // char *
        public umSalienceDocument* pDocument;
        public IntPtr acAlternateSummary; // char *
        public umSalienceDocument* pAlternateDocument;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceSuggestedTheme
    {
        public IntPtr acTheme; // char *
    }

    /// <summary>
    /// The three value slots are laid out side by side, not overlapping, because sequential layout
    /// gives each its own offset.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceOption
    {
        public Int32 nOption;
        public IntPtr acValue; // char *
        public Int32 nValue;
        public float fValue;
    }

    /// <summary>
    /// Because pDocuments is a typed pointer, the documents it addresses must form a contiguous
    /// array of umSalienceCollectionDocument, such as pinned or unmanaged memory.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceCollection
    {
        public IntPtr acName; // char *
        public int nSize;
        public umSalienceCollectionDocument* pDocuments;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceCollectionDocument
    {
        public IntPtr acIndentifier; // char *
        public int nIsText;
        public int nSplitByLine;
        public IntPtr acText; // char *
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceCollectionEntity
    {
        public IntPtr acNormalizedForm; // char *
        public IntPtr acType; // char *
        public IntPtr acLabel; // char *
        public int nCount;
        public int nPositiveCount;
        public int nNegativeCount;
        public int nNeutralCount;
        public umSaliencePhraseList oMentions;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceCollectionEntityList
    {
        public umSalienceCollectionEntity* pCollectionEntities;
        public int nLength;
    }

    [StructLayout(LayoutKind.Sequential)]
    unsafe internal struct umSalienceCollectionDetails
    {
        public int nSize;
    }

    /// <summary>
    /// Cdecl has the caller clean up the arguments; a delegate handed to native code as a function
    /// pointer must stay reachable from managed code while native code may call it, or the garbage
    /// collector can reclaim it.
    /// </summary>
    [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
    unsafe public delegate Int32 umSalienceCallback(void* pParam, Int32 nStatus, IntPtr acMessage);
}
