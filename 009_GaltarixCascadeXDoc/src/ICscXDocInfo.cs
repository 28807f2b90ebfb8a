/*
 * Declares the COM dual interface through which managed code drives a document-info object:
 * loading it from an image or text file, swapping or reloading its XDocument, changing its
 * modified, valid and verified state, reading per-page image properties, and keeping string
 * key/value pairs. Every member is InternalCall on a ComImport interface, so the runtime sends
 * each call to the registered COM object, either early-bound through the vtable in declaration
 * order or late-bound through IDispatch by DispId. No managed code runs, so ranges, nulls and call
 * order are enforced only by the COM object, and a failing HRESULT surfaces as an exception.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("3E7B9E3C-2DA1-474E-B641-2B64DB807215"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocInfo
    {
        /// <summary>
        /// Declaration order fixes each member's vtable slot, so inserting or reordering members
        /// would send early-bound calls to the wrong native method even if every DispId stayed the
        /// same.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void UnloadDocument();
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFromImageFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// DispIds mix decimal and hex: 0x10 is 16, so this member follows DispId 15 directly, and
        /// late-bound callers depend on these numbers rather than on the names.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        void InitializeFromTextFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        void SetModified([In] bool newVal);
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
        void ReloadXValuesFromXDoc();
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall)]
        void ReplaceXDoc([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18)]
        void MarkDocumentAsInvalid([In, MarshalAs(UnmanagedType.BStr)] string ErrorMessage);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall)]
        void RestoreInitialValidState();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1b)]
        void ClearDocumentInformation();
        /// <summary>
        /// SpecialName get_ members are indexed property getters written as plain methods, because
        /// C# has no named indexed properties, so callers pass the index explicitly, as in
        /// get_ValidForInstance(0).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1f), SpecialName]
        bool get_ValidForInstance([In] int InstanceIndex);
        [DispId(0x21), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_CorrectionField([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x25), SpecialName]
        CscXDocRotationTypeEnum get_ImageRotation([In] int PageIndex);
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall)]
        void RestoreInitialVerifiedState();
        /// <summary>
        /// The plural pair moves the whole permission value as a raw uint, while the singular pair
        /// sets or tests one CscXFolderAccessPermissions value. All four are FHidden, which hides
        /// them from type-library browsers but leaves them callable.
        /// </summary>
        [DispId(0x27), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void SetFolderAccessPermissions([In] uint nNewVal);
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(40)]
        void SetFolderAccessPermission([In] CscXFolderAccessPermissions eNewVal);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x29), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        uint GetFolderAccessPermissions();
        [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        bool GetFolderAccessPermission([In] CscXFolderAccessPermissions eValToCheck);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2c)]
        bool Normalize();
        /// <summary>
        /// Key and Value are marshaled as BSTRs, and the returned BSTR is copied into a managed
        /// string and freed by the marshaler.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCacheValue([In, MarshalAs(UnmanagedType.BStr)] string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2e)]
        void SetCacheValue([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Value);
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall)]
        bool FieldValuesToCache();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x30)]
        void ClearCache();
        /// <summary>
        /// Index arguments here and in the getters below reach the COM object unchecked, so any
        /// range rule belongs to the object itself.
        /// </summary>
        [DispId(50), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        int get_ImageFileIndex([In] int PageIndex);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x35), SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_PageGUID([In] int PageIndex);
        [SpecialName, DispId(0x36), MethodImpl(MethodImplOptions.InternalCall)]
        bool get_OriginalSplit([In] int PageIndex);
        [DispId(0x38), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetImageFilename([In] int PageIndex);
        [DispId(0x39), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        int get_CorrectionFieldPageIndex([In] int Index);
        [DispId(0x3a), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void WriteXValuesToXDocument();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x3d), MethodImpl(MethodImplOptions.InternalCall)]
        void WriteClsOLPropertiesToXDoc();
        [DispId(0x3e), MethodImpl(MethodImplOptions.InternalCall)]
        void ReloadValuesFromXDoc();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x3f)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SaveAsXmlString([In, MarshalAs(UnmanagedType.BStr)] string BaseDir);
        /// <summary>
        /// The folder comes back as an interface pointer wrapped in a runtime callable wrapper,
        /// which keeps the native object alive until it is released or collected.
        /// </summary>
        [DispId(0x40), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXFolder GetRootFolder();
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x41)]
        int get_XResolution([In] int PageIndex);
        [DispId(0x42), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        int get_YResolution([In] int PageIndex);
        [SpecialName, DispId(0x43), MethodImpl(MethodImplOptions.InternalCall)]
        int get_ImageWidth([In] int PageIndex);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x44)]
        int get_ImageHeight([In] int PageIndex);
    }
}
