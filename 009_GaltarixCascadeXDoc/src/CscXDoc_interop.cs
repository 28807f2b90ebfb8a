/*
 * Declares two COM event interfaces, one for notifications about a single document and one for
 * notifications about folders, plus a managed delegate type for each of their methods. Both
 * interfaces are imported, dispatch-only contracts. The interface GUID identifies each one, and
 * each method is reached through IDispatch by its DispId, so the number selects which method a
 * notification lands in. Each delegate repeats the parameter list and marshalling of one interface
 * method, so a handler with that signature receives the same values. Nothing here holds state;
 * these are declarations only.
 */
namespace Galtarix.Cascade.XDoc {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The GUID is the interface identifier a connection is matched against. FDispatchable with
    /// InterfaceIsIDispatch means calls arrive through IDispatch::Invoke rather than a vtable, so
    /// the DispId attributes below are the real contract. Changing the GUID, a DispId, or a
    /// parameter's type or order breaks the match with the event source. Adding a method with an
    /// unused DispId leaves the existing ones where they are.
    /// </summary>
    [ComImport]
    [Guid("F7EC2B16-D083-40D0-B47C-E646210E0A38")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscXDocumentEvents {
        
        /// <summary>
        /// No method here has a managed body. InternalCall on a ComImport interface leaves the call
        /// to the runtime's COM interop layer, which delivers the int the source passed under
        /// DispId 1.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void FieldTextChanged(int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void FieldStateChanged(int FieldIndex);
        
        /// <summary>
        /// Arguments map by declared position. If the source raises DispId 3 with 2, 5 and 1, the
        /// handler sees FieldIndex 2, RowIndex 5 and ColumnIndex 1, so reordering these parameters
        /// would silently swap row and column.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void TableCellTextChanged(int FieldIndex, int RowIndex, int ColumnIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void TableCellStateChanged(int FieldIndex, int RowIndex, int ColumnIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void TableRowAdded(int FieldIndex, int RowIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void TableRowDeleted(int FieldIndex, int RowIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        void TableRowsCleared(int FieldIndex);
        
        /// <summary>
        /// Without a MarshalAs override, bool on an IDispatch interface is marshalled as
        /// VARIANT_BOOL, so 0 arrives as false and VARIANT_TRUE arrives as true.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void DocumentStateChanged(bool bNewValidState);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        void DocumentSaved();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        void PageStructureChanged();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        void TableRowMoved(int FieldIndex, int FromIndex, int ToIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        void TableRowsSwapped(int FieldIndex, int Index1, int Index2);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        void DocumentNextValidationInstanceChanged(int NextInstanceIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        void FieldVerifiedChanged(int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        void DocumentVerifiedChanged(bool bNewVerifiedState);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        void FieldChanged(int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        void TableCellChanged(int FieldIndex, int RowIndex, int ColumnIndex);
        
        /// <summary>
        /// BStr makes the class name cross as a COM BSTR. It is passed by value, so a handler
        /// cannot hand a different name back to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        void DocumentClassChanged([MarshalAs(UnmanagedType.BStr)] string NewClassname);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        void PageRotationChanged(int PageIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        void DocumentModified();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        void ForceClassificationOnlineLearningChanged(bool bForceClassification);
        
        /// <summary>
        /// FHidden only keeps this method out of what type library browsers display. It is still
        /// dispatched by DispId 22 like every other method here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void FieldAdded([MarshalAs(UnmanagedType.BStr)] string FieldName);
        
        /// <summary>
        /// ppVal is an in/out interface pointer. Because it is ref, whatever CscDecryptionToken the
        /// handler assigns is marshalled back to the caller when the call returns. Leaving it
        /// untouched returns the value that came in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void OnLoadAcquireDecryptionToken([MarshalAs(UnmanagedType.Interface)] ref CscDecryptionToken ppVal);
        
        /// <summary>
        /// This has the same by-reference token signature as DispId 23, so the two events cannot be
        /// told apart by signature. Only their DispIds, 23 and 24, keep them distinct.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void OnSaveAcquireDecryptionToken([MarshalAs(UnmanagedType.Interface)] ref CscDecryptionToken ppVal);
        
        /// <summary>
        /// DispId 25 is the highest number used in this interface, so a new event needs a number
        /// not already taken here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        void DocumentValidateExecuted(bool bNewValidState);
    }
    
    /// <summary>
    /// Each delegate below mirrors one method of _ICscXDocumentEvents. Its name is built from the
    /// interface name, the method name and EventHandler. ComVisible(false) keeps these types out of
    /// what is exposed to COM, so they serve managed handlers only.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_FieldTextChangedEventHandler(int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_FieldStateChangedEventHandler(int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableCellTextChangedEventHandler(int FieldIndex, int RowIndex, int ColumnIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableCellStateChangedEventHandler(int FieldIndex, int RowIndex, int ColumnIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableRowAddedEventHandler(int FieldIndex, int RowIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableRowDeletedEventHandler(int FieldIndex, int RowIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableRowsClearedEventHandler(int FieldIndex);
    
    /// <summary>
    /// The parameter must stay identical to the one on DispId 8. Keeping delegate and interface
    /// method in step is a manual rule, since nothing in the types ties them together.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_DocumentStateChangedEventHandler(bool bNewValidState);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_DocumentSavedEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_PageStructureChangedEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableRowMovedEventHandler(int FieldIndex, int FromIndex, int ToIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableRowsSwappedEventHandler(int FieldIndex, int Index1, int Index2);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler(int NextInstanceIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_FieldVerifiedChangedEventHandler(int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler(bool bNewVerifiedState);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_FieldChangedEventHandler(int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_TableCellChangedEventHandler(int FieldIndex, int RowIndex, int ColumnIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_DocumentClassChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string NewClassname);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_PageRotationChangedEventHandler(int PageIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_DocumentModifiedEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_ForceClassificationOnlineLearningChangedEventHandler(bool bForceClassification);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_FieldAddedEventHandler([MarshalAs(UnmanagedType.BStr)] string FieldName);
    
    /// <summary>
    /// The ref and the MarshalAs(Interface) must stay identical to DispId 23's declaration.
    /// Otherwise a handler's assignment would not reach the same in/out slot.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_OnLoadAcquireDecryptionTokenEventHandler([MarshalAs(UnmanagedType.Interface)] ref CscDecryptionToken ppVal);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_OnSaveAcquireDecryptionTokenEventHandler([MarshalAs(UnmanagedType.Interface)] ref CscDecryptionToken ppVal);
    
    [ComVisible(false)]
    public delegate void _ICscXDocumentEvents_DocumentValidateExecutedEventHandler(bool bNewValidState);
    
    /// <summary>
    /// This is the folder-level counterpart, with its own GUID and its own DispId numbering from 1
    /// to 29. Those numbers overlap the document interface's numbers but are independent, because
    /// each interface is dispatched separately. Several methods take a Global... index alongside a
    /// per-item index, and the two kinds must not be swapped when writing handlers.
    /// </summary>
    [ComImport]
    [Guid("D9AFE882-217D-48A3-A482-2EE4E240A9AA")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscXFolderEvents {
        
        /// <summary>
        /// DispId 1 here is a different event from DispId 1 on the document interface. It takes two
        /// positional arguments: GlobalDocumentIndex first, then the VARIANT_BOOL state.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void DocumentStateChanged(int GlobalDocumentIndex, bool bNewValidState);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void FolderStateChanged(int GlobalFolderIndex, bool bNewValidState);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void FolderFieldTextChanged(int GlobalFolderIndex, int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void FolderFieldStateChanged(int GlobalFolderIndex, int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void DocumentAdded(int GlobalFolderIndex, int DocumentIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void DocumentRemoved(int GlobalFolderIndex, int DocumentIndex);
        
        /// <summary>
        /// Arguments follow declaration order. A document moved from position 4 to 1 inside folder
        /// 7 arrives as GlobalFolderIndex 7, OldIndex 4 and NewIndex 1.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        void DocumentMoved(int GlobalFolderIndex, int OldIndex, int NewIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void DocumentPageStructureChanged(int DocumentIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        void FolderAdded(int GlobalParentFolderIndex, int GlobalFolderIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        void FolderRemoved(int GlobalParentFolderIndex, int FolderIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        void FolderMoved(int GlobalParentFolderIndex, int OldIndex, int NewIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        void DocumentFieldTextChanged(int GlobalDocumentIndex, int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        void FolderDisplayTextChanged(int GlobalFolderIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        void DocumentDisplayTextChanged(int GlobalDocumentIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        void DocumentFieldStateChanged(int GlobalDocumentIndex, int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        void DocumentNextValidationInstanceChanged(int GlobalDocumentIndex, int NextInstanceIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        void FolderNextValidationInstanceChanged(int GlobalFolderIndex, int NextInstanceIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        void FolderFieldVerifiedChanged(int GlobalFolderIndex, int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        void DocumentFieldVerifiedChanged(int GlobalDocumentIndex, int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        void DocumentVerifiedChanged(int GlobalDocumentIndex, bool bNewVerifiedState);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        void FolderVerifiedChanged(int GlobalFolderIndex, bool bNewVerifiedState);
        
        /// <summary>
        /// FileName is a by-reference BSTR. A handler can replace the string, and the new text is
        /// marshalled back to the caller; leaving it alone returns the original.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        void XDocumentCreated([MarshalAs(UnmanagedType.BStr)] ref string FileName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        void DocumentClassChanged(int GlobalDocumentIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        void FolderFieldChanged(int GlobalFolderIndex, int FieldIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        void DocumentFieldChanged(int GlobalDocumentIndex, int FieldIndex);
        
        /// <summary>
        /// Unlike the methods around it, this one identifies its subject by an ExternalID rather
        /// than by a document or folder index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        void DocumentLoaded(int ExternalID);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(27)]
        void ForceClassificationOnlineLearningChanged(int GlobalDocumentIndex);
        
        /// <summary>
        /// bCancel is an in/out VARIANT_BOOL. Whatever value the handler sets is written back to
        /// the caller when the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(28)]
        void BeforeSave(ref bool bCancel);
        
        /// <summary>
        /// The name bNewValidateState differs from bNewValidState on the document interface's
        /// DispId 25. That has no effect on dispatch, which relies only on DispId and argument
        /// order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(29)]
        void ValidateExecuted(bool bNewValidateState);
    }
    
    /// <summary>
    /// As with the document delegates, each one here mirrors a _ICscXFolderEvents method and is
    /// kept hidden from COM by ComVisible(false).
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentStateChangedEventHandler(int GlobalDocumentIndex, bool bNewValidState);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderStateChangedEventHandler(int GlobalFolderIndex, bool bNewValidState);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderFieldTextChangedEventHandler(int GlobalFolderIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderFieldStateChangedEventHandler(int GlobalFolderIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentAddedEventHandler(int GlobalFolderIndex, int DocumentIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentRemovedEventHandler(int GlobalFolderIndex, int DocumentIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentMovedEventHandler(int GlobalFolderIndex, int OldIndex, int NewIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentPageStructureChangedEventHandler(int DocumentIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderAddedEventHandler(int GlobalParentFolderIndex, int GlobalFolderIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderRemovedEventHandler(int GlobalParentFolderIndex, int FolderIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderMovedEventHandler(int GlobalParentFolderIndex, int OldIndex, int NewIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentFieldTextChangedEventHandler(int GlobalDocumentIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderDisplayTextChangedEventHandler(int GlobalFolderIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentDisplayTextChangedEventHandler(int GlobalDocumentIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentFieldStateChangedEventHandler(int GlobalDocumentIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentNextValidationInstanceChangedEventHandler(int GlobalDocumentIndex, int NextInstanceIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderNextValidationInstanceChangedEventHandler(int GlobalFolderIndex, int NextInstanceIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderFieldVerifiedChangedEventHandler(int GlobalFolderIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentFieldVerifiedChangedEventHandler(int GlobalDocumentIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentVerifiedChangedEventHandler(int GlobalDocumentIndex, bool bNewVerifiedState);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderVerifiedChangedEventHandler(int GlobalFolderIndex, bool bNewVerifiedState);
    
    /// <summary>
    /// This keeps the ref and BStr marshalling of DispId 22, so a handler with this signature can
    /// still replace the file name seen by the caller.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_XDocumentCreatedEventHandler([MarshalAs(UnmanagedType.BStr)] ref string FileName);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentClassChangedEventHandler(int GlobalDocumentIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_FolderFieldChangedEventHandler(int GlobalFolderIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentFieldChangedEventHandler(int GlobalDocumentIndex, int FieldIndex);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_DocumentLoadedEventHandler(int ExternalID);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_ForceClassificationOnlineLearningChangedEventHandler(int GlobalDocumentIndex);
    
    /// <summary>
    /// This must stay ref. A by-value bool would discard any change the handler makes to bCancel
    /// before it reaches the caller.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_BeforeSaveEventHandler(ref bool bCancel);
    
    [ComVisible(false)]
    public delegate void _ICscXFolderEvents_ValidateExecutedEventHandler(bool bNewValidateState);
}
