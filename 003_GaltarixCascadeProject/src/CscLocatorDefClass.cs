/*
 * Wraps a COM locator definition so managed code can attach or detach an extraction method, manage
 * sub-fields by index or name, and export or import the locator method through a file name and
 * path. Every member is an extern InternalCall that the runtime forwards to the COM object
 * identified by the Guid; strings travel as BSTRs and the method object as an interface pointer.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("96a74aaf-95ba-4dd2-a543-409c16569073")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscLocatorDefClass : ICscLocatorDef, CscLocatorDef {
        
        /// <summary>
        /// pLocatorMethod crosses as an interface pointer, so the COM object receives a reference
        /// to the caller's object; RemoveLocatorMethod is the argument-free counterpart.
        /// </summary>
        [DispId(6)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AssignLocatorMethod([In] [MarshalAs(UnmanagedType.Interface)] ICscExtractionMethod pLocatorMethod);

        [DispId(7)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveLocatorMethod();
        
        /// <summary>
        /// Index is a plain int passed by value; range checks happen on the COM side, and a failing
        /// HRESULT surfaces in .NET as an exception.
        /// </summary>
        [DispId(14)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void DeleteSubField([In] int Index);

        [SpecialName()]
        [DispId(15)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool get_SubFieldNameExists([In] [MarshalAs(UnmanagedType.BStr)] string FieldName);

        [DispId(16)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void ClearSubFields();

        /// <summary>
        /// FileName and ExportPath are separate BSTR arguments; ImportLocatorMethod takes the same
        /// pair for the reverse direction.
        /// </summary>
        [DispId(17)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void ExportLocatorMethod([In] [MarshalAs(UnmanagedType.BStr)] string FileName, [In] [MarshalAs(UnmanagedType.BStr)] string ExportPath);

        [DispId(18)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void ImportLocatorMethod([In] [MarshalAs(UnmanagedType.BStr)] string FileName, [In] [MarshalAs(UnmanagedType.BStr)] string ImportPath);
    }
}
