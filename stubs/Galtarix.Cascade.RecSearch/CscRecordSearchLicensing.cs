// Stand-in for the native engine's record search licensing coclass (Galtarix.Cascade.RecSearch.CscRecordSearchLicensingClass):
// a licence stand-in, so it always refuses.
namespace Galtarix.Cascade.RecSearch
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport, Guid("5B2E9C14-7F3A-3D68-B1E4-8C6A0F2D7E35"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscRecordSearchLicensing
    {
        [DispId(1)]
        void ActivateLicense([MarshalAs(UnmanagedType.BStr)] string CompanyName, [MarshalAs(UnmanagedType.BStr)] string DeveloperName, [MarshalAs(UnmanagedType.BStr)] string ExpirationDate, int CheckSum);
    }

    [ComImport, Guid("E83A6D27-1C5B-3F94-A7D2-6B0E4C9F2A18"), CoClass(typeof(CscRecordSearchLicensingClass))]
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
