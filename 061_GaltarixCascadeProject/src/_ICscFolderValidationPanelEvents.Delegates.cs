/*
 * Declares the delegate types for the events of the _ICscFolderValidationPanelEvents interface,
 * which carry the name of a field, group, label or panel as a string marshalled as a COM BSTR. The
 * setter, collapse, expand and reset delegates only pass values in to the subscriber. The getter
 * delegates take a ref parameter, so the subscriber writes its answer into it and the raiser reads
 * that answer back after the call. ComVisible(false) keeps these delegate types from being exposed
 * to COM, so only managed code binds to them.
 */
namespace Galtarix.Cascade.Project
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// pbAutoComplete is passed by value despite its prefix, so a handler can only read the flag
    /// and cannot return one.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool pbAutoComplete);    
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteIgnoreCaseEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool pbIgnoreCase);    
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bEnabled);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetLabelTextEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] string LabelText);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bVisible);
    
    /// <summary>
    /// ClassName is passed by ref and marshalled as a BSTR both ways, so whatever the handler
    /// assigns becomes the class name the caller reads back.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFormGetClassNameEventHandler([MarshalAs(UnmanagedType.BStr)] ref string ClassName);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupCollapseEventHandler([MarshalAs(UnmanagedType.BStr)] string Name);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupExpandEventHandler([MarshalAs(UnmanagedType.BStr)] string Name);
    
    /// <summary>
    /// The handler reports the group's enabled state by assigning pbEnabled; if it leaves the value
    /// alone, the caller keeps the value it passed in.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);    
    
    /// <summary>
    /// The first parameter is named FieldName here although the neighbouring group delegates call
    /// it Name; only the position matters to callers.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetExpandedEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbExpanded);    
    
    /// <summary>
    /// pText is a ref BSTR, so the handler answers with the group's text by assigning it.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);    
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);    
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupSetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);    
    
    /// <summary>
    /// Same out-by-ref pattern as the group getters, applied to a label's text.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);    
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);    
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelResetForeColorEventHandler([MarshalAs(UnmanagedType.BStr)] string Name);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
    
    /// <summary>
    /// The colour arrives as three separate ints, and the delegate signature itself places no range
    /// on them.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetForeColorEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, int R, int G, int B);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
    
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
    
    /// <summary>
    /// The handler answers with the panel's folder class name by assigning the ref string.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptPanelGetFolderClassNameEventHandler([MarshalAs(UnmanagedType.BStr)] ref string FolderClassName);
}
