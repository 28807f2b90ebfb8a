// Stand-in for the native engine's classification locator type library wrapper (Galtarix.Cascade.ClassificationLoc),
// which no file of the suite holds: the locator that classifies a document (or each of its lines) with the classes of
// another project (its classifier project file), with only the members that callers use. The settings are kept as
// set; classifying is the native engine's work, so the locator finds nothing.
namespace Galtarix.Cascade.ClassificationLoc
{
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    public enum CscClassificationMode
    {
        CscCmCompleteDocument = 0,
        CscCmLineByLine = 1,
        CscCmHierarchical = 2
    }

    [ComImport, Guid("6F1E4C83-2A0B-3C9D-8E57-4B1D0C6A9F21"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscClassificationLocator : ICscExtractionMethod
    {
        /// <summary>The classifier project that the locator classifies with.</summary>
        string ProjectImportFilename { get; set; }
        bool AutoUpdate { get; set; }
        CscClassificationMode ClassificationMode { get; set; }
        /// <summary>The least confidence of a result, as a fraction.</summary>
        double ConfMin { get; set; }
        bool ModeSingleTopic { get; set; }
        int ResultsMax { get; set; }
        /// <summary>The result where no class is found.</summary>
        string ResultDefault { get; set; }
        bool IncreaseFinalResultConf { get; set; }
    }

    [ComImport, Guid("0B7A93D5-51C4-3F86-A2E9-7C3F18D4B6E0"), CoClass(typeof(CscClassificationLocatorClass))]
    public interface CscClassificationLocator : ICscClassificationLocator
    {
    }

    public class CscClassificationLocatorClass : ExtractionMethod, CscClassificationLocator
    {
        /// <summary>Named "Classification", the name that the zone locator's dialog knows it by.</summary>
        public CscClassificationLocatorClass() : base("Classification")
        {
        }

        public virtual string ProjectImportFilename { get; set; } = string.Empty;
        public virtual bool AutoUpdate { get; set; }
        public virtual CscClassificationMode ClassificationMode { get; set; }
        public virtual double ConfMin { get; set; }
        public virtual bool ModeSingleTopic { get; set; } = true;
        public virtual int ResultsMax { get; set; } = 5;
        public virtual string ResultDefault { get; set; } = string.Empty;
        public virtual bool IncreaseFinalResultConf { get; set; }
    }
}
