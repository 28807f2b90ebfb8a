/*
 * Wraps a COM script validation object that checks one field or a set of fields and also raises
 * COM events that .NET code can subscribe to. Each Validate method returns a bool and fills an out
 * string from the COM side; the multiple-field forms take the item set together with either a
 * CscXDocument or a CscXFolder. A list of required field names is managed through the Add, Remove,
 * Move, Change and Exists members, by index or by name. All members are forwarded by the runtime
 * to the COM object.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComSourceInterfaces names the event interface as a null-separated list ending in a double
    /// null; together with _ICscMultiFieldScriptValidationEvents_Event this lets the runtime
    /// connect .NET handlers to the COM object's connection point.
    /// </summary>
    [ComImport()]
    [Guid("4F8EC09E-2979-4318-ACF8-4207003C9A94")]
    [ComSourceInterfaces("Galtarix.Cascade.Project._ICscMultiFieldScriptValidationEvents\0\0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CscMultiFieldScriptValidationClass : ICscMultiFieldScriptValidation, CscMultiFieldScriptValidation, _ICscMultiFieldScriptValidationEvents_Event {
        
        /// <summary>
        /// ErrDescription is an out BSTR: the COM side allocates it and the marshaler copies it
        /// into a managed string and frees the BSTR, so callers hold no native memory.
        /// </summary>
        [DispId(4)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateSingleField([In] [MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// pValItems and pXDoc both cross as interface pointers, so the COM side works on the
        /// caller's objects by reference.
        /// </summary>
        [DispId(5)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateMultipleFields([In] [MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In] [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Same shape as ValidateMultipleFields, but a CscXFolder takes the place of the
        /// CscXDocument.
        /// </summary>
        [DispId(9)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateMultipleFolderFields([In] [MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// dummy10 through dummy20 take DispIds 10 to 20 and are flagged FHidden, so type-library
        /// browsers do not list them; a call still forwards to the COM object like any other
        /// member.
        /// </summary>
        [DispId(10)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy10();
        
        [DispId(11)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy11();
        
        [DispId(12)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy12();
        
        [DispId(13)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy13();
        
        [DispId(14)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy14();
        
        [DispId(15)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy15();
        
        [DispId(16)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy16();
        
        [DispId(17)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy17();
        
        [DispId(18)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy18();
        
        [DispId(19)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy19();
        
        [DispId(20)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void dummy20();

        /// <summary>
        /// Required field names are held by the COM object; this and the following members edit
        /// that list by position or by name.
        /// </summary>
        [DispId(21)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AddRequiredFieldName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(22)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveRequiredFieldByIndex([In] int Index);

        [DispId(23)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveRequiredFieldByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Both indexes refer to positions in the required-field list.
        /// </summary>
        [DispId(24)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void MoveRequiredField([In] int OldIndex, [In] int NewIndex);

        /// <summary>
        /// FieldIndex picks the entry by position and NewName is the name to store there.
        /// </summary>
        [DispId(25)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void ChangeRequiredField([In] int FieldIndex, [In] [MarshalAs(UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// RequiredFieldExists gives a bool test by name, useful before RemoveRequiredFieldByName
        /// or AddRequiredFieldName.
        /// </summary>
        [DispId(26)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool RequiredFieldExists([In] [MarshalAs(UnmanagedType.BStr)] string FieldName);
    }
}
