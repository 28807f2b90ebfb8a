// Stand-in for the part of the native engine's locators that every locator type library shares: the
// extraction method interface (Galtarix.Cascade.Project.ICscExtractionMethod) that a locator definition
// holds. Built here, once: every locator stand-in (TableLoc, FormatLoc, AdvZoneLoc, StandardEvaluator, InvoiceLoc,
// DBLoc, InvoiceEvaluator) derives from it and only says what differs from these plain answers. Locate gives the
// words of a document that the locator finds, Evaluate the alternatives that an evaluator makes of the results of its
// input locators in the document, EvaluateSubFields the sub-fields of the one alternative that an evaluator makes of
// them; the engine stand-in makes its results from them (the plain answer is none: locating
// is the native engine's work).
namespace Galtarix.Cascade.StandIn
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;

    public abstract class ExtractionMethod : ICscExtractionMethod
    {
        private readonly string name;

        protected ExtractionMethod(string name)
        {
            this.name = name;
        }

        public virtual string Name => name;
        public virtual string DisplayName => name;
        public virtual string Description => string.Empty;
        public virtual CscExtractionFieldType RequiredFieldType => CscExtractionFieldType.CscFieldTypeSimpleField;
        public virtual bool SupportTraining(int SubFieldIndex) => false;
        public virtual bool CanLocate => true;
        public virtual bool CanExtract => true;
        public virtual bool CanEvaluate => false;
        public virtual string ConfigDll => string.Empty;
        public virtual string ConfigClass => string.Empty;
        /// <summary>The handle of the icon that the locator's dialog shows: the system's application icon.</summary>
        public virtual nint this[bool Valid] => System.Drawing.SystemIcons.Application.Handle;
        public virtual string TableModelName { get; set; } = string.Empty;
        public virtual bool IsDeprecated => false;

        public virtual bool ValidateDefinition(out string pErrorMessage)
        {
            pErrorMessage = string.Empty;
            return true;
        }

        public virtual int GetInputLocatorCount(int SubFieldIndex) => 0;

        public virtual string GetInputLocator(int SubFieldIndex, int InputLocatorIndex, ref string InputLocatorSubFieldName)
        {
            throw new ArgumentOutOfRangeException(nameof(InputLocatorIndex));
        }

        public virtual bool SupportCharacterInfo() => false;
        public virtual string GetSubTypeName() => string.Empty;
        public virtual bool SupportRules(int SubFieldIndex) => false;

        /// <summary>The licence feature of the locator type is the engine's: none.</summary>
        public virtual int GetFeatureLicenseID() => 0;

        /// <summary>Training is the native engine's work: a locator learns nothing from a document.</summary>
        public virtual void StartTraining(bool ResetAll)
        {
        }

        public virtual void StopTraining()
        {
        }

        public virtual void TrainDocument(CscXDocument pXDoc, int FieldIndex)
        {
        }

        public virtual bool ValidateTrainingDocument(CscXDocument pXDoc, int FieldIndex, out string ValidationError)
        {
            ValidationError = string.Empty;
            return true;
        }

        /// <summary>The words of the document that the locator takes as its values, best first.</summary>
        public virtual IEnumerable<CscXDocWord> Locate(CscXDocument document) => Enumerable.Empty<CscXDocWord>();

        /// <summary>The alternatives that the evaluator takes from its input locators' fields of the document, best first.</summary>
        public virtual IEnumerable<CscXDocFieldAlternative> Evaluate(CscXDocument document) => Enumerable.Empty<CscXDocFieldAlternative>();

        /// <summary>The project of the locator definition that holds the method, which the engine stand-in hands on with
        /// the method; not kept with the method's settings.</summary>
        [field: NonSerialized]
        public virtual CscProject Project { get; set; }

        /// <summary>The ID of the class whose locator definition holds the method, which the engine stand-in hands on with
        /// the method (the zone locator's ClassId).</summary>
        public virtual int ClassId { get; set; }

        /// <summary>The names of the method's own sub-fields, which a locator definition takes when the method is assigned
        /// to it; null where the definition keeps its own.</summary>
        public virtual IList<string> SubFieldNames => null;

        /// <summary>The sub-fields of the one alternative that the evaluator makes, by name, each with the input alternative
        /// whose value it takes (null where it takes none); none where the evaluator makes no such alternative.</summary>
        public virtual IEnumerable<KeyValuePair<string, CscXDocFieldAlternative>> EvaluateSubFields(CscXDocument document) => Enumerable.Empty<KeyValuePair<string, CscXDocFieldAlternative>>();

        /// <summary>The alternatives of a locator's field of the document; none where the document has no such field.</summary>
        protected static IEnumerable<CscXDocFieldAlternative> AlternativesOf(CscXDocument document, string locatorName)
        {
            if (string.IsNullOrEmpty(locatorName) || !document.Locators.get_Exists(locatorName)) yield break;
            var alternatives = document.Locators.get_ItemByName(locatorName).Alternatives;
            for (int i = 0; i < alternatives.Count; i++) yield return alternatives.ItemByIndex(i);
        }
    }

    /// <summary>An alternative that a locator stand-in makes of its own for a sub-field (EvaluateSubFields): its text,
    /// confidence, place and tag, as set.</summary>
    public sealed class SubFieldAlternative : CscXDocFieldAlternative
    {
        public string Text { get; set; } = string.Empty;
        public double Confidence { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public int PageIndex { get; set; }
        public string StringTag { get; set; } = string.Empty;
        public string BarcodeSource => string.Empty;
        public int KBDocumentIndex => -1;
        public string KBName => string.Empty;
        public string TrainingFileName => string.Empty;
        public CscXDocSubFields SubFields => null;
        public CscXDocTable Table => null;
        public CscXDocFieldStateLog StateLogs(int Index) => null;
    }
}
