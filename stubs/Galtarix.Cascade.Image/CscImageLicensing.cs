// Stand-in for the native engine's image licensing coclass (Galtarix.Cascade.Image.CscImageLicensingClass):
// a licence stand-in, so it always refuses.
namespace Galtarix.Cascade.Image
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport, Guid("7A0D3B52-6E1F-3C84-A5D9-2B7C4E9F1A63"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscImageLicensing
    {
        [DispId(1)]
        void ActivateLicense([MarshalAs(UnmanagedType.BStr)] string CompanyName, [MarshalAs(UnmanagedType.BStr)] string DeveloperName, [MarshalAs(UnmanagedType.BStr)] string ExpirationDate, int CheckSum);
    }

    [ComImport, Guid("C41E8F07-2D6A-3B19-8E53-5F0A7D2C6B94"), CoClass(typeof(CscImageLicensingClass))]
    public interface CscImageLicensing : ICscImageLicensing
    {
    }

    public class CscImageLicensingClass : CscImageLicensing
    {
        /// <summary>The licence cannot be activated here: activation is always refused.</summary>
        public virtual void ActivateLicense(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum)
        {
            throw new UnauthorizedAccessException("The image engine licence cannot be activated: no licence server is available.");
        }
    }
}
