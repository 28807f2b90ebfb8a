// Stand-in for the native engine's line item matching locator type library wrapper
// (Galtarix.Cascade.LineItemMatchingLocator), which no file of the suite holds: the locator's unassisted-training
// settings, with only the members that callers use. The settings are kept as set; building a model from learning
// files is the native engine's work, so RebuildModel writes no model.
namespace Galtarix.Cascade.LineItemMatchingLocator
{
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    [ComImport, Guid("B8FC0C89-AFBD-4208-9749-5E1906D28C3B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscLineItemMatchingLocator : ICscExtractionMethod
    {
        bool UseUnassistedTraining { get; set; }
        int CacheSize { get; set; }
        int CacheStepSize { get; set; }
        int MaximumNumberOfDocs { get; set; }
        bool StopTrainingAfterMaxNumOfDocs { get; set; }
        void RebuildModel(string ModelPath, string TrainingPath);
    }

    [ComImport, Guid("C504C2DB-DC72-42F0-AA88-77217513D24D"), CoClass(typeof(CscLineItemMatchingLocatorClass))]
    public interface CscLineItemMatchingLocator : ICscLineItemMatchingLocator
    {
    }

    public class CscLineItemMatchingLocatorClass : ExtractionMethod, CscLineItemMatchingLocator
    {
        public CscLineItemMatchingLocatorClass() : base("CscLineItemMatchingLocator")
        {
        }

        public virtual bool UseUnassistedTraining { get; set; }
        public virtual int CacheSize { get; set; }
        public virtual int CacheStepSize { get; set; }
        public virtual int MaximumNumberOfDocs { get; set; }
        public virtual bool StopTrainingAfterMaxNumOfDocs { get; set; }

        /// <summary>No model is built without the native engine.</summary>
        public virtual void RebuildModel(string ModelPath, string TrainingPath)
        {
        }
    }
}
