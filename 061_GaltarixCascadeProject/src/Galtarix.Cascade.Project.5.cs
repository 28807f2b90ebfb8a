/*
 * Declares three COM interfaces that managed code uses to call into an external COM component. The
 * first reads one numeric value at a pair of integer coordinates. The second reports an extraction
 * method's metadata and abilities. The third reads and edits settings kept per column name on a
 * field definition, and also clones, copies and compares definitions. Every member is marked
 * InternalCall and has no managed body, so each call goes through the COM runtime to the object
 * behind the interface. Any state and any call order live in that object; nothing here enforces
 * them.
 */
namespace Galtarix.Cascade.Project
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport with this Guid makes a cast to this interface a QueryInterface for that IID. For
    /// such interfaces the order of declared members must match the COM vtable, so reordering,
    /// inserting or removing members breaks calls.
    /// </summary>
    [ComImport()]
    [Guid("3E31E3DF-2E98-4716-9D41-147792454003")]
    [TypeLibType((short)((ushort)(TypeLibTypeFlags.FDispatchable 
                    | TypeLibTypeFlags.FDual)))]
    public interface ICscErrorMatrixRep
    {
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void GetValue(int x, int y, ref double pValue);
    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [Guid("8C892C4F-A374-47D1-A097-8A6CE5790CFC")]
    [TypeLibType((short)((ushort)(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)))]
    [ComConversionLoss()]
    public partial interface ICscExtractionMethod
    {
        
        /// <summary>
        /// Each DispId is the number a late-bound IDispatch caller uses to reach this member.
        /// Changing it breaks those callers even when vtable calls still work.
        /// </summary>
        [DispId(1)]
        string Name
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        [DispId(2)]
        string DisplayName
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(2)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        [DispId(3)]
        string Description
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(3)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        [DispId(4)]
        CscExtractionFieldType RequiredFieldType
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(4)]
            get;
        }
        
        /// <summary>
        /// The answer is asked per sub-field index, so a method can support training for some
        /// sub-fields and not others.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        bool SupportTraining(int SubFieldIndex);
        
        [DispId(9)]
        bool CanLocate
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(9)]
            get;
        }
        
        [DispId(10)]
        bool CanExtract
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(10)]
            get;
        }
        
        /// <summary>
        /// Returns the verdict as the bool. Any message comes back as a BSTR that the marshaler
        /// turns into the out string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        bool ValidateDefinition(
                        [MarshalAs(UnmanagedType.BStr)] out string pErrorMessage);
        
        [DispId(12)]
        string ConfigDll
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(12)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        [DispId(13)]
        string ConfigClass
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(13)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// IndexerName exposes this C# indexer under the name DisplayIcon with one bool argument,
        /// so callers write obj[true] or obj[false]. The result is a native icon handle carried as
        /// nint under the wireHICON alias.
        /// </summary>
        [IndexerName("DisplayIcon")]
        [DispId(15)]
        [ComAliasName("Galtarix.Cascade.Project.wireHICON")]
        nint this[[In()] bool Valid]
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(15)]
            [return: ComAliasName("Galtarix.Cascade.Project.wireHICON")]
            get;
        }
        
        [DispId(16)]
        bool CanEvaluate
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(16)]
            get;
        }
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        int GetInputLocatorCount([In()] int SubFieldIndex);
        
        /// <summary>
        /// Two results come back: the returned string and InputLocatorSubFieldName. Because the
        /// latter is ref, the caller's string is sent in and may be replaced when the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetInputLocator(
                        [In()] int SubFieldIndex, 
                        [In()] int InputLocatorIndex, 
                        [MarshalAs(UnmanagedType.BStr)] ref string InputLocatorSubFieldName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        bool SupportCharacterInfo();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSubTypeName();
        
        /// <summary>
        /// This is the only property in the interface with a setter. Assigning it sends the string
        /// to the COM object as a BSTR.
        /// </summary>
        [DispId(23)]
        string TableModelName
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(23)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(23)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        bool SupportRules(int SubFieldIndex);
        
        [DispId(25)]
        bool IsDeprecated
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(25)]
            get;
        }
    }

    [ComImport()]
    [TypeLibType((short)((ushort)(TypeLibTypeFlags.FDispatchable 
                    | (TypeLibTypeFlags.FNonExtensible 
                    | TypeLibTypeFlags.FDual))))]
    [Guid("97857E31-FEF2-4FA6-BD17-2073E5249D9D")]
    public partial interface ICscFieldDef
    {
        /// <summary>
        /// ICscFieldDef is flagged non-extensible as well as dual, so late-bound callers cannot
        /// reach members beyond those in its type information. The column members here all key
        /// their settings by the ColName string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetColumnFormatting(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        void AddColumnFormatting(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName, 
                        [In()] [MarshalAs(
                        UnmanagedType.BStr)] string FormatorName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        void DeleteColumnFormatting([In()] [MarshalAs(
                        UnmanagedType.BStr)] string ColName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        void SetColumnFormatting(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName, 
                        [In()] [MarshalAs(
                        UnmanagedType.BStr)] string FormatorName);
        
        /// <summary>
        /// C# cannot declare a named property with a parameter, so ColumnConfirm appears as a
        /// SpecialName get_/set_ pair. Both halves share DispId 27, and IDispatch treats them as
        /// one indexed property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName()]
        [DispId(27)]
        bool get_ColumnConfirm([In()] [MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName()]
        [DispId(27)]
        void set_ColumnConfirm(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName, 
                        [In()] bool pVal);
        
        /// <summary>
        /// ColumnAlwaysValid follows the same paired pattern under DispId 33, with the bool given
        /// per column name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName()]
        [DispId(33)]
        bool get_ColumnAlwaysValid(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName()]
        [DispId(33)]
        void set_ColumnAlwaysValid(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName, 
                        [In()] bool pVal);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(37)]
        int GetColumnRereadProfileId(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(38)]
        void AddColumnRereadProfileId(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName, 
                        [In()] int NewVal);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(39)]
        void DeleteColumnRereadProfileId([In()] [MarshalAs(
                        UnmanagedType.BStr)] string ColName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(40)]
        void SetColumnRereadProfileId(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName, 
                        [In()] int NewVal);
        
        /// <summary>
        /// Only a getter is declared for this DispId, so through this interface the existence flag
        /// can be read but not set.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName()]
        [DispId(41)]
        bool get_ColumnRereadProfileIdExists(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string ColName);
        
        /// <summary>
        /// The result is marshaled as a COM interface pointer and typed as CscFieldDef. The bool
        /// argument is passed straight to the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(55)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFieldDef GetDefinition([In()] bool skipRootClass);
        
        /// <summary>
        /// DispIds 997 to 999 carry FHidden, which hides them from type-library browsers; they stay
        /// callable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(997)]
        [TypeLibFunc((short)TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFieldDef Clone(
                        [In()] [MarshalAs(UnmanagedType.BStr)] string Name, 
                        [In()] [MarshalAs(UnmanagedType.BStr)] string FieldName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(998)]
        [TypeLibFunc((short)TypeLibFuncFlags.FHidden)]
        void Copy([In()] [MarshalAs(UnmanagedType.Interface)] CscFieldDef pOther);
        
        /// <summary>
        /// This Equals takes a CscFieldDef, so it is an overload separate from
        /// object.Equals(object). If the argument's static type is object, C# picks object.Equals
        /// instead and this COM method is not called.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(999)]
        [TypeLibFunc((short)TypeLibFuncFlags.FHidden)]
        bool Equals([In()] [MarshalAs(UnmanagedType.Interface)] CscFieldDef pOther);
    }
}
