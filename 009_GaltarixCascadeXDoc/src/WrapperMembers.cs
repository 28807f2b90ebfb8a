// Members that C# callers use with a type that their calls cannot tell (they index or compare the value):
// typed as the callers use them. A field's tracked property changes are a list of change sets, each of which
// holds the property changes of one scope, read by index.
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial interface ICscXDocField
    {
        /// <summary>
        /// FieldType is declared with the CscExtractionFieldType enum rather than a plain number,
        /// so C# callers can compare it with enum members directly. Dispatch id 62 matches the
        /// class copy further down.
        /// </summary>
        [DispId(62)]
        CscExtractionFieldType FieldType { get; }

        /// <summary>
        /// The change-set list comes back as an interface pointer that the runtime wraps as
        /// CscXDocFieldPropertyChanges. That lets C# callers read Count and index it without
        /// casting. Dispatch id 84 matches the class member.
        /// </summary>
        [DispId(84)]
        CscXDocFieldPropertyChanges TrackedPropertyChanges { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocFieldClass
    {
        /// <summary>
        /// Extern with MethodCodeType.Runtime, so the runtime supplies the body and forwards the
        /// read to the COM object under dispatch id 62.
        /// </summary>
        [DispId(62)]
        public virtual extern CscExtractionFieldType FieldType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Implements the interface property of the same name and type. The runtime wraps the
        /// returned pointer in the same way.
        /// </summary>
        [DispId(84)]
        public virtual extern CscXDocFieldPropertyChanges TrackedPropertyChanges { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    [ComImport, Guid("C4C39609-BEC5-3D1D-A64C-5D8D31DBA9B7"), CoClass(typeof(CscXDocFieldPropertyChangesClass))]
    public partial interface CscXDocFieldPropertyChanges : ICscXDocFieldPropertyChanges
    {
    }

    [ComImport, Guid("0562B28E-9D9E-3C94-9405-4294CE82D1F6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldPropertyChanges
    {
        /// <summary>
        /// Tells callers how many change sets the indexer below can read, one set per index.
        /// </summary>
        [DispId(1)]
        int Count { get; }

        /// <summary>
        /// Dispatch id 0 makes this the default member, so late-bound and Visual Basic callers can
        /// write changes(i) without naming it.
        /// </summary>
        [DispId(0)]
        CscXDocPropertyChanges this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    [ComImport, Guid("69A84460-724B-3AD4-87DB-C229F0336265"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocFieldPropertyChangesClass : ICscXDocFieldPropertyChanges, CscXDocFieldPropertyChanges
    {
        /// <summary>
        /// The class side of Count. Both the interface and the class use dispatch id 1, so
        /// late-bound and early-bound reads reach one member.
        /// </summary>
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// The default-member indexer on the class. It returns one scope's CscXDocPropertyChanges,
        /// which the next indexer splits into single changes.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocPropertyChanges this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocPropertyChanges
    {
        /// <summary>
        /// The second level of the lookup: one change set indexed again yields a single
        /// CscXDocPropertyChange, again as the default member.
        /// </summary>
        [DispId(0)]
        CscXDocPropertyChange this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocPropertyChangesClass
    {
        /// <summary>
        /// The class counterpart of the indexer above. It is extern, so the runtime makes the COM
        /// call.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocPropertyChange this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocValidationItems
    {
        /// <summary>
        /// Returns the interface type ICscXDocValidationItem, the same type that get_ItemByIndex
        /// and Add of this collection use.
        /// </summary>
        [DispId(0)]
        ICscXDocValidationItem this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocValidationItemsClass
    {
        /// <summary>
        /// The class indexer is typed like the interface one, so values read through either can be
        /// passed to Add unchanged.
        /// </summary>
        [DispId(0)]
        public virtual extern ICscXDocValidationItem this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXValues
    {
        /// <summary>
        /// Dispatch id 0 on the values collection lets callers write values(i) and get a CscXValue
        /// wrapper.
        /// </summary>
        [DispId(0)]
        CscXValue this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
