// Stand-in for the native engine's OCR voting evaluator type library wrapper (Galtarix.Cascade.OCRVotingEvaluator),
// which no file of the suite holds: the evaluator that votes between the readings of two input locators, a result
// field each, with only the members that callers use. The voters (two input locators and the result field's name),
// their minimum confidences and evaluation types are kept as set. Voting character by character is the native
// engine's work: each result field takes the better of the two input locators' best alternatives, of those that reach
// their minimum confidence (the first on a tie; empty where neither does), tagged with the voting's details as the
// result view reads them: one segment, the characters that each input locator read, then the voted characters.
namespace Galtarix.Cascade.OCRVotingEvaluator
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Xml.Linq;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    public enum CscOCRVotingEvalType
    {
        OCRVotingEval_Aggressive = 0,
        OCRVotingEval_Medium = 1,
        OCRVotingEval_Safety = 2
    }

    [ComImport, Guid("2E6BC323-3EA1-4D44-BFB0-B9CEF28B1956"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscOCRVotingEvaluator : ICscExtractionMethod
    {
        void GetVotingLocators(ref string[] Locators1, ref string[] Locators2, ref string[] FieldNames);
        void SetVotingLocators(string[] Locators1, string[] Locators2, string[] FieldNames);
        double[] MinConfidenceForLocators1 { get; set; }
        double[] MinConfidenceForLocators2 { get; set; }
        CscOCRVotingEvalType[] EvaluationType { get; set; }
    }

    [ComImport, Guid("C2076E89-B972-4EF5-A25F-E8D9BBF351BA"), CoClass(typeof(CscOCRVotingEvaluatorClass))]
    public interface CscOCRVotingEvaluator : ICscOCRVotingEvaluator
    {
    }

    public class CscOCRVotingEvaluatorClass : ExtractionMethod, CscOCRVotingEvaluator
    {
        private string[] locators1 = new string[0];
        private string[] locators2 = new string[0];
        private string[] fieldNames = new string[0];

        public CscOCRVotingEvaluatorClass() : base("CscOCRVotingEvaluator")
        {
        }

        public virtual double[] MinConfidenceForLocators1 { get; set; } = new double[0];
        public virtual double[] MinConfidenceForLocators2 { get; set; } = new double[0];
        public virtual CscOCRVotingEvalType[] EvaluationType { get; set; } = new CscOCRVotingEvalType[0];
        public override bool CanEvaluate => true;

        public virtual void GetVotingLocators(ref string[] Locators1, ref string[] Locators2, ref string[] FieldNames)
        {
            Locators1 = (string[])locators1.Clone();
            Locators2 = (string[])locators2.Clone();
            FieldNames = (string[])fieldNames.Clone();
        }

        public virtual void SetVotingLocators(string[] Locators1, string[] Locators2, string[] FieldNames)
        {
            locators1 = (string[])Locators1.Clone();
            locators2 = (string[])Locators2.Clone();
            fieldNames = (string[])FieldNames.Clone();
        }

        private IEnumerable<string> Inputs => locators1.Concat(locators2).Where(n => !string.IsNullOrEmpty(n));

        public override int GetInputLocatorCount(int SubFieldIndex) => Inputs.Count();

        public override string GetInputLocator(int SubFieldIndex, int InputLocatorIndex, ref string InputLocatorSubFieldName)
        {
            var parts = Inputs.ElementAt(InputLocatorIndex).Split(new[] { '.' }, 2);
            InputLocatorSubFieldName = parts.Length > 1 ? parts[1] : string.Empty;
            return parts[0];
        }

        public override IEnumerable<KeyValuePair<string, XDoc.CscXDocFieldAlternative>> EvaluateSubFields(XDoc.CscXDocument document)
        {
            for (int i = 0; i < fieldNames.Length; i++)
            {
                var first = Reading(document, locators1, MinConfidenceForLocators1, i);
                var second = Reading(document, locators2, MinConfidenceForLocators2, i);
                var better = first == null || second != null && second.Confidence > first.Confidence ? second : first;
                yield return new KeyValuePair<string, XDoc.CscXDocFieldAlternative>(fieldNames[i], better == null ? null : Voted(better, Tag(first, second, better)));
            }
        }

        /// <summary>The voting's details: a chars element (a Char element each, with its text and confidence) for each reading.</summary>
        private static string Tag(params XDoc.CscXDocFieldAlternative[] readings) =>
            new XElement("Voting", new XAttribute("Count", 1), readings.Select(r => new XElement("Chars", (r?.Text ?? string.Empty)
                .Select(c => new XElement("Char", new XAttribute("Text", c), new XAttribute("Conf", r.Confidence)))))).ToString(SaveOptions.DisableFormatting);

        /// <summary>The alternative that a voter takes: the better reading, with the voting's details as its tag.</summary>
        private static SubFieldAlternative Voted(XDoc.CscXDocFieldAlternative reading, string tag) => new SubFieldAlternative
        {
            Text = reading.Text,
            Confidence = reading.Confidence,
            PageIndex = reading.PageIndex,
            Left = reading.Left,
            Top = reading.Top,
            Width = reading.Width,
            Height = reading.Height,
            StringTag = tag,
        };

        /// <summary>A voter's best alternative from one of its input locators, where it reaches the minimum confidence.</summary>
        private static XDoc.CscXDocFieldAlternative Reading(XDoc.CscXDocument document, string[] locators, double[] minimum, int index)
        {
            var best = AlternativesOf(document, index < locators.Length ? locators[index] : string.Empty).FirstOrDefault();
            return best != null && best.Confidence >= (index < minimum.Length ? minimum[index] : 0) ? best : null;
        }
    }
}
