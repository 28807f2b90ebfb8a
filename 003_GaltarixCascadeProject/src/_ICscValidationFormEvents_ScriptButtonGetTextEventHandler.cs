using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    /// <summary>
    ///_ICscValidationFormEvents_ScriptButtonGetTextEventHandler
    ///</summary>
    [ComVisible(false)]
    public delegate void _ICscValidationFormEvents_ScriptButtonGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] [In] string Name, [MarshalAs(UnmanagedType.BStr)] [In] [Out] ref string pText);

}
