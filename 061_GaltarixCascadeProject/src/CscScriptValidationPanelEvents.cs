/*
 * Declares managed delegate types for the events of a script validation panel, with names passed
 * as COM BSTR strings and folders and fields passed as COM interfaces. Two of them take the combo
 * box item list by reference, so a handler fills the list by assigning that string.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// ComVisible(false) hides each delegate type from COM clients; the delegates are meant for
	/// binding managed handlers.
	/// </summary>
	[ComVisible(false)]
	public delegate void _ICscScriptValidationPanelEvents_BeforeComboBoxDropDownEventHandler([MarshalAs(UnmanagedType.BStr)] string ComboboxName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] ref string ComboboxItems);

	[ComVisible(false)]
	public delegate void _ICscScriptValidationPanelEvents_ButtonClickedEventHandler([MarshalAs(UnmanagedType.BStr)] string ButtonName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder);

	[ComVisible(false)]
	public delegate void _ICscScriptValidationPanelEvents_ButtonDialogClosedEventHandler([MarshalAs(UnmanagedType.BStr)] string ButtonName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder);

	[ComVisible(false)]
	public delegate void _ICscScriptValidationPanelEvents_FieldGotFocusEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolderField pField);

	[ComVisible(false)]
	public delegate void _ICscScriptValidationPanelEvents_FolderLoadedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder);

	[ComVisible(false)]
	public delegate void _ICscScriptValidationPanelEvents_InitializeComboBoxEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] ref string ComboboxItems);
}
