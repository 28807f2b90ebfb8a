// Stand-in for the native engine's record search licensing coclass (Galtarix.Cascade.RecSearch.CscRecordSearchLicensingClass):
// a licence stand-in, so it always refuses.
namespace Galtarix.Cascade.RecSearch
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport, Guid("3E8B1C47-9A2D-4F60-B7E5-1D9C3A6F2B84"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscRecordSearchLicensing
    {
        [DispId(1)]
        void ActivateLicense([MarshalAs(UnmanagedType.BStr)] string CompanyName, [MarshalAs(UnmanagedType.BStr)] string DeveloperName, [MarshalAs(UnmanagedType.BStr)] string ExpirationDate, int CheckSum);
    }

    [ComImport, Guid("6B2F9D15-4C8E-4A73-9E1B-7F5A2C8D3E69"), CoClass(typeof(CscRecordSearchLicensingClass))]
    public interface CscRecordSearchLicensing : ICscRecordSearchLicensing
    {
    }

    public class CscRecordSearchLicensingClass : CscRecordSearchLicensing
    {
        /// <summary>The licence cannot be activated here: activation is always refused.</summary>
        public virtual void ActivateLicense(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum)
        {
            throw new UnauthorizedAccessException("The record search licence cannot be activated: no licence server is available.");
        }
    }
}
