/*
 * Declares a dispatch-only COM interface with 42 methods for reading and changing the visibility,
 * enabled state, text, fore color, expansion and autocomplete settings of named fields, labels,
 * buttons and groups, plus reading two class names. Every call goes through IDispatch and is
 * matched by the DispId on each method, not by vtable slot, so the numbers bind each method and
 * the declaration order does not. Getters hand their result back through a ref parameter, and
 * setters take the new value by value. Warning 1591 is switched off around the file so these
 * public members need no XML documentation.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport with this Guid binds the interface to an existing COM type instead of defining a
    /// new one, so the Guid and every DispId below must stay equal to the COM side's values or
    /// calls will fail to match.
    /// </summary>
    [ComImport()]
    [Guid("2C8EAEA4-B9B3-4DD3-BDE0-FF6CFB34BF79")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscFolderValidationPanelEvents
    {
        
        /// <summary>
        /// The string is passed by reference so the implementer can replace it with the class name,
        /// and BStr marshalling converts it between a .NET string and a COM BSTR in both
        /// directions.
        /// </summary>
        [DispId(1)]
        void ScriptPanelGetFolderClassName([MarshalAs(UnmanagedType.BStr)] ref string FolderClassName);
        
        /// <summary>
        /// The ref bool is both input and output: if the implementer never assigns it, the caller
        /// keeps whatever value it passed in, so callers should set a sensible default before the
        /// call.
        /// </summary>
        [DispId(2)]
        void ScriptFieldGetVisible([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbVisible);
        
        [DispId(3)]
        void ScriptFieldSetVisible([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bVisible);
        
        [DispId(4)]
        void ScriptFieldGetEnabled([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);
        
        [DispId(5)]
        void ScriptFieldSetEnabled([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bEnabled);
        
        /// <summary>
        /// The color arrives as three separate int channels, R, G and B, and the declaration itself
        /// enforces no range on them.
        /// </summary>
        [DispId(6)]
        void ScriptLabelSetForeColor([MarshalAs(UnmanagedType.BStr)] string Name, int R, int G, int B);
        
        [DispId(7)]
        void ScriptLabelResetForeColor([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(8)]
        void ScriptLabelGetVisible([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);
        
        [DispId(9)]
        void ScriptLabelSetVisible([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
        
        [DispId(10)]
        void ScriptLabelGetEnabled([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);
        
        [DispId(11)]
        void ScriptLabelSetEnabled([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
        
        [DispId(12)]
        void ScriptLabelGetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
        
        [DispId(13)]
        void ScriptLabelSetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(14)]
        void ScriptButtonGetVisible([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);
        
        [DispId(15)]
        void ScriptButtonSetVisible([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
        
        [DispId(16)]
        void ScriptButtonGetEnabled([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);
        
        [DispId(17)]
        void ScriptButtonSetEnabled([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
        
        [DispId(18)]
        void ScriptButtonSetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(19)]
        void ScriptButtonGetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
        
        /// <summary>
        /// Expand and collapse take only a name and return nothing; the resulting state is read
        /// back through ScriptGroupGetExpanded, DispId 28.
        /// </summary>
        [DispId(20)]
        void ScriptGroupExpand([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(21)]
        void ScriptGroupCollapse([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(22)]
        void ScriptGroupGetVisible([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbVisible);
        
        [DispId(23)]
        void ScriptGroupSetVisible([MarshalAs(UnmanagedType.BStr)] string Name, bool bVisible);
        
        [DispId(24)]
        void ScriptGroupGetEnabled([MarshalAs(UnmanagedType.BStr)] string Name, ref bool pbEnabled);
        
        [DispId(25)]
        void ScriptGroupSetEnabled([MarshalAs(UnmanagedType.BStr)] string Name, bool bEnabled);
        
        [DispId(26)]
        void ScriptGroupSetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(27)]
        void ScriptGroupGetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
        
        [DispId(28)]
        void ScriptGroupGetExpanded([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbExpanded);
        
        [DispId(29)]
        void ScriptFormGetClassName([MarshalAs(UnmanagedType.BStr)] ref string ClassName);
        
        [DispId(30)]
        void ScriptFieldGetAutoComplete([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbAutoComplete);
        
        /// <summary>
        /// The parameter is a plain bool despite its pb prefix, so the value travels in only,
        /// unlike the ref bool of the matching getter at DispId 30.
        /// </summary>
        [DispId(31)]
        void ScriptFieldSetAutoComplete([MarshalAs(UnmanagedType.BStr)] string FieldName, bool pbAutoComplete);
        
        [DispId(32)]
        void ScriptFieldGetAutoCompleteIgnoreCase([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbIgnoreCase);
        
        [DispId(33)]
        void ScriptFieldSetAutoCompleteIgnoreCase([MarshalAs(UnmanagedType.BStr)] string FieldName, bool pbIgnoreCase);
        
        /// <summary>
        /// DispIds 34 to 42 repeat the label operations of DispIds 6 to 12, but they identify the
        /// label by the name of its field rather than by the label's own name.
        /// </summary>
        [DispId(34)]
        void ScriptFieldGetLabelText([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] ref string pLabelText);
        
        [DispId(35)]
        void ScriptFieldSetLabelText([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] string LabelText);
        
        [DispId(36)]
        void ScriptFieldLabelSetForeColor([MarshalAs(UnmanagedType.BStr)] string FieldName, int R, int G, int B);
        
        [DispId(37)]
        void ScriptFieldLabelResetForeColor([MarshalAs(UnmanagedType.BStr)] string FieldName);
        
        [DispId(38)]
        void ScriptFieldLabelGetVisible([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbVisible);
        
        [DispId(39)]
        void ScriptFieldLabelSetVisible([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bVisible);
        
        [DispId(40)]
        void ScriptFieldLabelGetEnabled([MarshalAs(UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);
        
        [DispId(41)]
        void ScriptFieldLabelSetEnabled([MarshalAs(UnmanagedType.BStr)] string FieldName, bool bEnabled);
        
        [DispId(42)]
        void ScriptFieldLabelGetText([MarshalAs(UnmanagedType.BStr)] string FieldName, [MarshalAs(UnmanagedType.BStr)] ref string pText);
    }
}
