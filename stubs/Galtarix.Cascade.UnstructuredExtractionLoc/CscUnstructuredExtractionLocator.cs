// Stand-in for the native engine's unstructured extraction locator type library wrapper
// (Galtarix.Cascade.UnstructuredExtractionLoc), which no file of the suite holds: the locator, named
// "UnstructuredExtraction" as the engine names it, and whether it collects documents for its training, with only
// the members that callers use.
namespace Galtarix.Cascade.UnstructuredExtractionLoc
{
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    [ComImport, Guid("B6268233-22B9-443A-A5A8-B493D4497405"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscUnstructuredExtractionLocator : ICscExtractionMethod
    {
        bool CollectDocuments { get; set; }
    }

    [ComImport, Guid("BA136345-1996-4B24-9CFC-BAE198C4E3C8"), CoClass(typeof(CscUnstructuredExtractionLocatorClass))]
    public interface CscUnstructuredExtractionLocator : ICscUnstructuredExtractionLocator
    {
    }

    public class CscUnstructuredExtractionLocatorClass : ExtractionMethod, CscUnstructuredExtractionLocator
    {
        public CscUnstructuredExtractionLocatorClass() : base("UnstructuredExtraction")
        {
        }

        public virtual bool CollectDocuments { get; set; }
    }
}
