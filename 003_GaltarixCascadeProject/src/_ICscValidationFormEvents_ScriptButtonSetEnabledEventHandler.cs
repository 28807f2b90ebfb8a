namespace Galtarix.Cascade.Project
{
    using System.Runtime.InteropServices;


    /// <summary>
    ///_ICscValidationFormEvents_ScriptButtonSetEnabledEventHandler
    ///</summary>
    [ComVisible(false)]
    public delegate void _ICscValidationFormEvents_ScriptButtonSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] [In] string Name, [In] bool bEnabled);

}
