using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    /// <summary>
    ///_ICscValidationFormEvents_ScriptButtonGetVisibleEventHandler
    ///</summary>
    [ComVisible(false)]
    public delegate void _ICscValidationFormEvents_ScriptButtonGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] [In] string Name, [In, Out] ref bool pbVisible);

}
