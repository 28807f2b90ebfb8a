using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
/// <summary>
///_ICscValidationFormEvents_ScriptButtonGetEnabledEventHandler
///</summary>
[ComVisible(false)]
public delegate void _ICscValidationFormEvents_ScriptButtonGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] [In] string Name, [In, Out] ref bool pbEnabled);

} 
