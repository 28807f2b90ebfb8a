/*
 * Declares managed views of COM dual interfaces for a document-classification component, so .NET
 * code can call an unmanaged implementation through runtime-generated wrappers; no member has a C#
 * body. Document nodes form a tree: each ICscDocNode reaches its children through an ICscDocNodes
 * collection and its parent through Parent, and carries two integer class IDs, a tag, and
 * representations and results looked up by type name. The two classifier interfaces take an
 * ICscDocNode as the document, training set or document set for Classify, Train, Retrain and Test,
 * and can Save to a named file. The instruction classifier adds XML export and import keyed by
 * class ID. Because these are ComImport interfaces, member order, DispIds, Guids and marshaling
 * attributes have to match the COM type.
 */
namespace Galtarix.Cascade.AFC
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("74EBAB9C-F7FD-4DBB-8E73-5AD3DBCD9EE4"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public partial interface ICscAFClassifier : Galtarix.Cascade.AFC.ICscView
    {
        /// <summary>
        /// The node crosses as a COM interface pointer ([In], UnmanagedType.Interface), so it must
        /// be a COM object or a managed object the runtime can expose through a COM callable
        /// wrapper; InternalCall with MethodCodeType.Runtime means the runtime supplies the call
        /// stub.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Classify([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pDocNode);
        /// <summary>
        /// Takes a single node for the whole training set; the signature accepts no collection, so
        /// any grouping of examples has to be carried by that node.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Train([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pTrainSet);
        /// <summary>
        /// Both arguments share one type, so swapping the add and remove sets still compiles; the
        /// order is additions first, removals second.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Retrain([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pAddTrainSet, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pRemoveTrainSet);
        /// <summary>
        /// Like Classify and Train this returns void, so any outcome is observed through side
        /// effects such as node properties rather than a return value.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Test([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pDocumentSet);
        /// <summary>
        /// The file name is marshaled as a BSTR. No PreserveSig is applied, so a failing HRESULT
        /// from the implementation surfaces in .NET as an exception, typically COMException, rather
        /// than as a return code; the same holds for every member here.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Save([In, MarshalAs(UnmanagedType.BStr)] string outputFileName);
        /// <summary>
        /// FHidden keeps this member out of type-library browsers. The run from here to dummy40
        /// gives each dummyN the DispId N, and for a ComImport interface the vtable slot of each
        /// member follows declaration order, so these declarations must stay in number and order to
        /// match the unmanaged vtable.
        /// </summary>
        [DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy17();
        [DispId(0x12), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy18();
        [DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy19();
        [DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy20();
        /// <summary>
        /// DispIds in this run mix hex and decimal notation: 0x15 here is 21, just as 0x13 two
        /// members above is 19 and the decimal 20 between them continues the count.
        /// </summary>
        [DispId(0x15), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy21();
        [DispId(0x16), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy22();
        [DispId(0x17), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy23();
        [DispId(0x18), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy24();
        [DispId(0x19), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy25();
        [DispId(0x1a), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy26();
        [DispId(0x1b), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy27();
        [DispId(0x1c), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy28();
        [DispId(0x1d), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy29();
        /// <summary>
        /// Written in decimal while its neighbours are hex; 0x1d before it is 29 and 0x1f after it
        /// is 31, so the sequence is unbroken.
        /// </summary>
        [DispId(30), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy30();
        [DispId(0x1f), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy31();
        [DispId(0x20), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy32();
        [DispId(0x21), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy33();
        [DispId(0x22), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy34();
        [DispId(0x23), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy35();
        [DispId(0x24), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy36();
        [DispId(0x25), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy37();
        [DispId(0x26), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy38();
        [DispId(0x27), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy39();
        /// <summary>
        /// Last of the hidden run; DispId 40 is 0x28, closing the sequence that began at 0x11 on
        /// dummy17.
        /// </summary>
        [DispId(40), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy40();
    }

    /// <summary>
    /// The Guid is the IID the runtime passes to QueryInterface when a COM object is cast to this
    /// type, so changing it makes such casts throw InvalidCastException; unlike the classifiers
    /// this interface derives from no other.
    /// </summary>
    [ComImport, Guid("AED633E2-9E9B-4DE4-9008-E1E048ACE648"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface ICscDocNode
    {
        /// <summary>
        /// Read-only: children are changed through the returned collection's Append, Insert, Move,
        /// Remove and Clear, not through a setter on the node.
        /// </summary>
        [DispId(1)]
        Galtarix.Cascade.AFC.ICscDocNodes Subnodes { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// A plain int with no declared range, so any validation of values happens in the
        /// implementation; it is a separate property from ClsClassID at DispId 3.
        /// </summary>
        [DispId(2)]
        int DefClassID { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Getter and setter each carry the same DispId, which is how a COM property maps to its
        /// propget and propput entries; the setter's value is marked [In].
        /// </summary>
        [DispId(3)]
        int ClsClassID { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// The type name goes out as a BSTR and is in-only by default for strings; the returned
        /// interface pointer is wrapped in a runtime callable wrapper.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.Cascade.AFC.ICscRepresentation GetRepresentation([MarshalAs(UnmanagedType.BStr)] string RepTypeName);
        /// <summary>
        /// Same lookup pattern as GetRepresentation but keyed by a result type name; a null
        /// interface pointer from COM arrives as null, so callers should not assume a non-null
        /// return.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.Cascade.AFC.ICscResult GetResult([MarshalAs(UnmanagedType.BStr)] string ResultTypeName);
        /// <summary>
        /// Read-only collection of the node's representations, alongside the single by-name lookup
        /// in GetRepresentation.
        /// </summary>
        [DispId(6)]
        Galtarix.Cascade.AFC.ICscRepresentations Representations { [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Together with Subnodes this lets code walk the tree both ways; it has no setter, so a
        /// node cannot be re-parented through this property.
        /// </summary>
        [DispId(7)]
        Galtarix.Cascade.AFC.ICscDocNode Parent { [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Caller-settable 32-bit integer on the node, read and written through the same DispId 8
        /// for late-bound access.
        /// </summary>
        [DispId(8)]
        int LongTag { [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }

    /// <summary>
    /// Ordered collection of nodes returned by ICscDocNode.Subnodes, addressed by int position.
    /// </summary>
    [ComImport, Guid("0548A991-3FCB-458F-8B39-94D2736664C6"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface ICscDocNodes
    {
        /// <summary>
        /// DispId 0 is DISPID_VALUE, making this the default member for late-bound callers;
        /// IndexerName renames the compiled indexer property from Item to ItemByIndex, the name
        /// seen through reflection and by languages without indexer syntax.
        /// </summary>
        [DispId(0), IndexerName("ItemByIndex")]
        Galtarix.Cascade.AFC.ICscDocNode this[int index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Read-only count, available to late-bound callers under DispId 1.
        /// </summary>
        [DispId(1)]
        int Count { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Unlike Insert, which returns void, Append returns an int whose meaning this declaration
        /// does not fix.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int Append([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pDocNode);
        /// <summary>
        /// The node comes first and the position second, so argument order needs care when porting
        /// calls from other collection APIs.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Insert([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pDocNode, int index);
        /// <summary>
        /// Reorders by two positions within the same collection; no node reference is passed.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Move(int fromIndex, int toIndex);
        /// <summary>
        /// Removes by position, not by node, so removing a known node means finding its index
        /// first, for example by scanning the indexer up to Count.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove(int index);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
    }

    [ComImport, Guid("8DD67761-9BFC-49EB-9CEF-308B1C47ADF3"), TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public partial interface ICscInstructionClassifier : Galtarix.Cascade.AFC.ICscView
    {
        /// <summary>
        /// Classify through Save repeat the ICscAFClassifier signatures with the same DispIds 9 to
        /// 14, but this interface has its own Guid, so an object cast to one is not castable to the
        /// other unless it also answers QueryInterface for that IID.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Classify([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pDocNode);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Train([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pTrainSet);
        /// <summary>
        /// Both sets are ICscDocNode, so swapping them compiles; additions come first and removals
        /// second, as on ICscAFClassifier.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Retrain([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pAddTrainSet, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pRemoveTrainSet);
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Test([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.ICscDocNode pDocumentSet);
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Save([In, MarshalAs(UnmanagedType.BStr)] string outputFileName);
        /// <summary>
        /// FNonExtensible on this interface tells late-bound callers that no members are added at
        /// runtime. The hidden run repeats DispIds 17 to 40 with TypeLibFunc listed before DispId,
        /// and C# attribute order has no effect; these declarations also keep the XML members below
        /// at their vtable positions, so they must stay in place.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy19();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy20();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy21();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy22();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy23();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy24();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy25();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy26();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy27();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x1c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy28();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x1d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy29();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy30();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy31();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy32();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy33();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy34();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x23), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy35();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x24), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy36();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy37();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy38();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy39();
        /// <summary>
        /// End of the hidden run; the next member's DispId is 0x2c, which is 44 decimal.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy40();
        /// <summary>
        /// Takes a file name as a BSTR and an int FilterClass; ExportXMLText takes the same filter
        /// but returns the text instead of naming a file.
        /// </summary>
        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportXML([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] int FilterClass);
        /// <summary>
        /// The marshaler converts the returned BSTR into a .NET string and frees the BSTR, so the
        /// caller has nothing to release.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        string ExportXMLText([In] int FilterClass);
        /// <summary>
        /// Spelled Xml while the export members use XML, so C# calls must use the exact casing of
        /// each; ToClassId is an int class ID passed by value.
        /// </summary>
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportXml([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] int ToClassId);
        /// <summary>
        /// Mirrors ImportXml but takes the XML itself as a BSTR instead of a file name, just as
        /// ExportXMLText mirrors ExportXML.
        /// </summary>
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportXmlText([In, MarshalAs(UnmanagedType.BStr)] string pXmlText, [In] int ToClassId);
    }

    [ComImport, Guid("558ABD01-5C3E-4D7C-AE85-95397F3A5004"), TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public partial interface ICscInstructionPhrases
    {
        /// <summary>
        /// The parameter type is CscInstructionPhrase rather than an I-prefixed interface, yet it
        /// is marshaled as UnmanagedType.Interface, so the object crosses as a COM interface
        /// pointer.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.AFC.CscInstructionPhrase pNewPhrase);
        /// <summary>
        /// Removes by int position, like ICscDocNodes.Remove, while Append takes the phrase object
        /// itself.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([In] int index);
        /// <summary>
        /// Same shape as ICscDocNodes.Clear, but reached through this interface's own Guid and its
        /// DispId 4.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
    }
}
