// Stand-in for the native engine's address locator type library wrapper (Galtarix.Cascade.AddressLoc), which no file of
// the suite holds: the locator that finds a document's address block, checked against a database of the project, with
// only the members that its property page (065's ctlAddrLocatorProp) uses. The database is kept as set; finding the
// address is the native engine's work, so the locator finds nothing.
namespace Galtarix.Cascade.AddressLoc
{
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    [ComImport, Guid("5E29C7B4-8F13-3A60-9D25-C4B7A1E0F386"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAddressLocator : ICscExtractionMethod
    {
        /// <summary>The project database that found addresses are checked against; empty for none.</summary>
        string DatabaseName { get; set; }
    }

    [ComImport, Guid("B91F0D36-4C7E-3258-A0B3-6D8E2F41C957"), CoClass(typeof(CscAddressLocatorClass))]
    public interface CscAddressLocator : ICscAddressLocator
    {
    }

    public class CscAddressLocatorClass : ExtractionMethod, CscAddressLocator
    {
        public CscAddressLocatorClass() : base("CscAddressLocator")
        {
        }

        public virtual string DatabaseName { get; set; } = string.Empty;
    }
}
