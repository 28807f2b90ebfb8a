#pragma warning disable 1591

namespace Galtarix.Cascade.Project {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptButtonGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptButtonGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptButtonGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptButtonSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptButtonSetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptButtonSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbAutoComplete);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteIgnoreCaseEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbIgnoreCase);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldGetLabelTextEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] ref string pLabelText);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldLabelGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldLabelGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] ref string pText);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldLabelGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldLabelResetForeColorEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldLabelSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldLabelSetForeColorEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, int R, int G, int B);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldLabelSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool pbAutoComplete);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteIgnoreCaseEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool pbIgnoreCase);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetLabelTextEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] string LabelText);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFieldSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptFormGetClassNameEventHandler([MarshalAs(UnmanagedType.BStr)] ref string ClassName);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupCollapseEventHandler([MarshalAs(UnmanagedType.BStr)] string Name);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupExpandEventHandler([MarshalAs(UnmanagedType.BStr)] string Name);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetExpandedEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbExpanded);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupSetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptGroupSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelGetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelGetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelResetForeColorEventHandler([MarshalAs(UnmanagedType.BStr)] string Name);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetEnabledEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetForeColorEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, int R, int G, int B);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptLabelSetVisibleEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
    
    /// <summary>
    /// Delegate declaration for event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderValidationPanelEvents_ScriptPanelGetFolderClassNameEventHandler([MarshalAs(UnmanagedType.BStr)] ref string FolderClassName);
}
#pragma warning restore 1591
