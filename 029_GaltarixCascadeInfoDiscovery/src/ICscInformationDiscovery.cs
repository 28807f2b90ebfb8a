/*
 * Declares a COM-imported dual interface through which managed code calls an unmanaged object. Its
 * methods address documents either by a cluster index plus a position inside that cluster, or by
 * an integer document ID, and pass label strings. Every member is InternalCall, so the runtime
 * forwards each call straight through the COM interface.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because the interface is ComImport, member declaration order fixes the vtable slot each
    /// method takes after the IDispatch slots, so reordering, inserting or removing members
    /// misroutes calls. The Guid must equal the IID the COM object answers in QueryInterface, or
    /// casting to this interface fails.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("460BF429-9135-4D5C-BE0E-8C6AE582F2FC")]
    public interface ICscInformationDiscovery
    {
        /// <summary>
        /// Late-bound IDispatch callers locate members by these DispId values, so each must match
        /// the identifier the COM type library assigns; early-bound calls depend on order instead.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        int get_DocumentIDOfCluster([In] int clusterIndex, [In] int DocumentIndex);

        /// <summary>
        /// With BStr return marshaling, the runtime converts the returned BSTR into a managed
        /// string and frees the native copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DocumentFilenameOfCluster([In] int clusterIndex, [In] int DocumentIndex);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        void UpdateDocumentLabels();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DocumentLabel([In] int labelIndex);

        /// <summary>
        /// The runtime allocates userLabel as a BSTR for the duration of the call and releases it
        /// afterwards.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        void MarkDocument([In] int clusterIndex, [In] int DocumentIndex, [In, MarshalAs(UnmanagedType.BStr)] string userLabel);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        void RemoveDocumentLabelByIndex([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        void RemoveDocumentLabelByName([In, MarshalAs(UnmanagedType.BStr)] string label);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        void Reset();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        int get_GroupRepresentive([In] int clusterIndex);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
        int get_InterestingClusterSize([In] int clusterIndex);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
        int get_DocumentIDOfInterestingCluster([In] int clusterIndex, [In] int DocumentIndex);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DocumentFilenameOfInterestingCluster([In] int clusterIndex, [In] int DocumentIndex);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(22)]
        void MarkDocumentWithDocID([In] int docId, [In, MarshalAs(UnmanagedType.BStr)] string userLabel);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(23)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DocumentFilenameByID([In] int docId);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(24)]
        int get_ClusterOfDocumentByID([In] int docId);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(25)]
        int get_GroupRepresentiveOfInterestingCluster([In] int clusterIndex);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(27)]
        void Cluster();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(29)]
        int get_UnclassifiedDocumentByIndex([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(30)]
        void RenameDocumentLabelByIndex([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string newLabel);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(31)]
        void RenameDocumentLabelByName([In, MarshalAs(UnmanagedType.BStr)] string oldLabel, [In, MarshalAs(UnmanagedType.BStr)] string newLabel);

        /// <summary>
        /// The bool return uses the COM interop default, VARIANT_BOOL, where the native side
        /// reports true as -1 and false as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(32)]
        bool IsDocumentMarked([In] int docId);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(33)]
        void SeperateLayoutsByID([In] int catId);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(34)]
        void SeperateLayoutsByName([In, MarshalAs(UnmanagedType.BStr)] string category);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(36)]
        float get_ContentConfidence([In] int docId);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(37)]
        float get_LayoutConfidence([In] int docId);

        /// <summary>
        /// pXFolder crosses as an interface pointer: a COM object's own pointer, or a COM-callable
        /// wrapper when the implementation is managed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(40)]
        void SetXFolder([In, MarshalAs(UnmanagedType.Interface)] ICscXFolder pXFolder);
    }
}
