/*
 * Defines a handler signature that returns three strings through out parameters, each marshaled as
 * a COM BSTR.
 */
namespace Galtarix.Memphis.Forms
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComVisible(false) keeps this delegate type out of COM type exports.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnGetLicenseDataEventHandler([MarshalAs(UnmanagedType.BStr)] out string pSerialNumber, [MarshalAs(UnmanagedType.BStr)] out string pProductCode, [MarshalAs(UnmanagedType.BStr)] out string pMachineId);
}
