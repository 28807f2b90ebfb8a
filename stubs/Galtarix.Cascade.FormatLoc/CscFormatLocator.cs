// Stand-in for the native engine's format locator type library wrapper (Galtarix.Cascade.FormatLoc), which no
// file of the suite holds: the format (regular expression) locator, its format definitions and keywords, with
// only the members that callers use. Definitions and keywords are kept as set; a plain definition is a .NET
// regular expression, which ValidateFormatDefinition checks and TestString runs on a text; the locator takes as its
// values the words of a document that an enabled definition matches whole. What the native engine adds to that
// (simple, Levenshtein and trigram matching, keyword evaluation) is not done: such a definition matches its text.
namespace Galtarix.Cascade.FormatLoc
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Text.RegularExpressions;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    public enum CscFormatDefinitionType
    {
        Plain = 0,
        Simple = 1,
        Levenshtein = 2,
        Trigram = 3
    }

    public enum CscSyntaxValidationErrors
    {
        Valid = 0,
        ExpressionSyntax = 1,
        ExpressionOnlyConsistsOfBlanks = 2,
        InvalidDictionaryName = 3,
        DictionaryDoesNotExist = 4,
        OnlyOneDictionary = 5
    }

    public enum CscKeywordDistance
    {
        cscKeywordDistanceNear = 0,
        cscKeywordDistanceMedium = 1,
        cscKeywordDistanceFar = 2
    }

    [ComImport, Guid("DC211742-94C8-3541-85C4-2C1177B9B301"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscFormatLocator : ICscExtractionMethod
    {
        CscFormatDefinitions FormatDefinitions { get; }
        CscKeywords Keywords { get; }
        bool UseOCRErrors { get; set; }
        CscSyntaxValidationErrors ValidateFormatDefinition(int Index);
        string TestString(string Text);
    }

    [ComImport, Guid("1D656EF0-9B7D-38AE-98D5-CC471D8217E9"), CoClass(typeof(CscFormatLocatorClass))]
    public interface CscFormatLocator : ICscFormatLocator
    {
    }

    /// <summary>The format locator under the name that the project helpers create it by.</summary>
    [ComImport, Guid("563046CC-25C9-3910-833B-26B4DF461BA8"), CoClass(typeof(CscFormatLocatorClass))]
    public interface CscRegExpLocator : ICscFormatLocator
    {
    }

    public class CscFormatLocatorClass : ExtractionMethod, CscFormatLocator, CscRegExpLocator
    {
        public CscFormatLocatorClass() : base("CscFormatLocator")
        {
        }

        public virtual CscFormatDefinitions FormatDefinitions { get; } = new CscFormatDefinitionsClass();
        public virtual CscKeywords Keywords { get; } = new CscKeywordsClass();
        public virtual bool UseOCRErrors { get; set; }

        public virtual CscSyntaxValidationErrors ValidateFormatDefinition(int Index)
        {
            var definition = FormatDefinitions[Index];
            if (string.IsNullOrWhiteSpace(definition.FormatExpression)) return CscSyntaxValidationErrors.ExpressionOnlyConsistsOfBlanks;
            if (definition.FormatType != CscFormatDefinitionType.Plain) return CscSyntaxValidationErrors.Valid;
            try
            {
                new Regex(definition.FormatExpression);
                return CscSyntaxValidationErrors.Valid;
            }
            catch (ArgumentException)
            {
                return CscSyntaxValidationErrors.ExpressionSyntax;
            }
        }

        /// <summary>The indices of the enabled definitions that match the text, separated by ";".</summary>
        public virtual string TestString(string Text)
        {
            return string.Join(";", Enumerable.Range(0, FormatDefinitions.Count).Where(i => Matcher(i) != null && Matcher(i).IsMatch(Text)));
        }

        /// <summary>The words of the document that an enabled definition matches whole.</summary>
        public override IEnumerable<XDoc.CscXDocWord> Locate(XDoc.CscXDocument document)
        {
            var matchers = Enumerable.Range(0, FormatDefinitions.Count).Select(Matcher).Where(m => m != null).Select(m => new Regex("^(?:" + m + ")$", m.Options)).ToList();
            var words = document.Words;
            for (int i = 0; i < words.Count; i++)
            {
                var word = words.ItemByIndex(i);
                if (matchers.Any(m => m.IsMatch(word.Text))) yield return word;
            }
        }

        /// <summary>The expression of an enabled, valid definition; null for another.</summary>
        private Regex Matcher(int index)
        {
            var definition = FormatDefinitions[index];
            if (!definition.Enabled || ValidateFormatDefinition(index) != CscSyntaxValidationErrors.Valid) return null;
            var pattern = definition.FormatType == CscFormatDefinitionType.Plain ? definition.FormatExpression : Regex.Escape(definition.FormatExpression);
            if (definition.WholeWord) pattern = @"\b" + pattern + @"\b";
            return new Regex(pattern, definition.IgnoreCase ? RegexOptions.IgnoreCase : RegexOptions.None);
        }
    }

    [ComImport, Guid("13A34FA6-33C1-32BF-BE34-5F5DBC54FC16"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscFormatDefinition
    {
        int Index { get; }
        string FormatExpression { get; set; }
        CscFormatDefinitionType FormatType { get; set; }
        string Description { get; set; }
        bool Enabled { get; set; }
        bool IgnoreBlanks { get; set; }
        bool IgnoreCase { get; set; }
        string IgnoreChars { get; set; }
        bool SearchExact { get; set; }
        bool WholeWord { get; set; }
        bool ContainsDictionary { get; }
        string DictionaryName { get; }
    }

    public class CscFormatDefinitionClass : CscFormatDefinition
    {
        private static readonly Regex DictionaryReference = new Regex(@"§(\w+)§");
        private readonly CscFormatDefinitionsClass owner;

        internal CscFormatDefinitionClass(CscFormatDefinitionsClass owner, string formatExpression)
        {
            this.owner = owner;
            FormatExpression = formatExpression;
        }

        public virtual int Index => owner.IndexOf(this);
        public virtual string FormatExpression { get; set; }
        public virtual CscFormatDefinitionType FormatType { get; set; }
        public virtual string Description { get; set; } = string.Empty;
        public virtual bool Enabled { get; set; } = true;
        public virtual bool IgnoreBlanks { get; set; }
        public virtual bool IgnoreCase { get; set; }
        public virtual string IgnoreChars { get; set; } = string.Empty;
        public virtual bool SearchExact { get; set; }
        public virtual bool WholeWord { get; set; }

        /// <summary>A dictionary is named in the expression between § signs.</summary>
        public virtual bool ContainsDictionary => DictionaryReference.IsMatch(FormatExpression ?? string.Empty);
        public virtual string DictionaryName => DictionaryReference.Match(FormatExpression ?? string.Empty).Groups[1].Value;
    }

    [ComImport, Guid("7F75D1BC-AE70-31F3-94B1-0CFA4EA6C197"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscFormatDefinitions
    {
        int Count { get; }
        CscFormatDefinition this[int Index] { get; }
        CscFormatDefinition Add(string FormatExpression);
        void Remove(int Index);
        double MaxAlternativeLength { get; set; }
        double MaxCompareDistance { get; set; }
        double MaxGapBetweenWords { get; set; }
        int MaxWordCount { get; set; }
    }

    public class CscFormatDefinitionsClass : CscFormatDefinitions
    {
        private readonly List<CscFormatDefinition> definitions = new List<CscFormatDefinition>();

        public virtual int Count => definitions.Count;
        public virtual CscFormatDefinition this[int Index] => definitions[Index];
        public virtual double MaxAlternativeLength { get; set; }
        public virtual double MaxCompareDistance { get; set; }
        public virtual double MaxGapBetweenWords { get; set; }
        public virtual int MaxWordCount { get; set; }

        public virtual CscFormatDefinition Add(string FormatExpression)
        {
            var definition = new CscFormatDefinitionClass(this, FormatExpression);
            definitions.Add(definition);
            return definition;
        }

        public virtual void Remove(int Index) => definitions.RemoveAt(Index);
        internal int IndexOf(CscFormatDefinition definition) => definitions.IndexOf(definition);
    }

    [ComImport, Guid("DD130539-0AF5-3EDA-8BC3-AAC4AF988ACC"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscKeyword
    {
        int ID { get; }
        string Keyword { get; set; }
        string Dictionary { get; set; }
        CscKeywordDistance Distance { get; set; }
        int Relation { get; set; }
        double Weight { get; set; }
        bool SearchExact { get; set; }
        bool WholePhrase { get; set; }
        bool Use { get; set; }
    }

    public class CscKeywordClass : CscKeyword
    {
        internal CscKeywordClass(int id, string keyword)
        {
            ID = id;
            Keyword = keyword;
        }

        public virtual int ID { get; }
        public virtual string Keyword { get; set; }
        public virtual string Dictionary { get; set; } = string.Empty;
        public virtual CscKeywordDistance Distance { get; set; }
        public virtual int Relation { get; set; }
        public virtual double Weight { get; set; } = 1.0;
        public virtual bool SearchExact { get; set; }
        public virtual bool WholePhrase { get; set; }
        public virtual bool Use { get; set; } = true;
    }

    [ComImport, Guid("E003FBF9-4126-38E6-A4D6-A46E8BB797DD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscKeywords
    {
        int Count { get; }
        string ReplaceChars { get; set; }
        /// <summary>Adds a keyword and returns its index.</summary>
        int Add(string Keyword);
        CscKeyword ItemByIndex(int Index);
        CscKeyword ItemByID(int ID);
        void RemoveByID(int ID);
    }

    public class CscKeywordsClass : CscKeywords
    {
        private readonly List<CscKeyword> keywords = new List<CscKeyword>();
        private int nextId;

        public virtual int Count => keywords.Count;
        public virtual string ReplaceChars { get; set; } = string.Empty;

        public virtual int Add(string Keyword)
        {
            keywords.Add(new CscKeywordClass(nextId++, Keyword));
            return keywords.Count - 1;
        }

        public virtual CscKeyword ItemByIndex(int Index) => keywords[Index];
        public virtual CscKeyword ItemByID(int ID) => keywords.First(k => k.ID == ID);
        public virtual void RemoveByID(int ID) => keywords.RemoveAll(k => k.ID == ID);
    }
}
