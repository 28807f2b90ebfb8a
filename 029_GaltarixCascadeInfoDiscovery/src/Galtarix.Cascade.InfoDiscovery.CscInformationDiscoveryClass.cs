/*
 * Declares managed bindings for two COM classes, the discovery engine and its settings, each
 * identified by its Guid. Every method is extern with InternalCall, so its body lives in the
 * native component and the runtime forwards each call through COM interop. Ints cross as 32-bit I4
 * values and strings as BSTRs, and string returns are converted into .NET strings. Methods named
 * get_ and marked SpecialName are parameterized property getters of the COM interface, which C#
 * exposes as ordinary methods. The discovery class also names the events interface as its COM
 * source interface.
 */
using System;

using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.InfoDiscovery
{
    [ComSourceInterfaces("Galtarix.Cascade.InfoDiscovery._ICscInformationDiscoveryEvents\0\0")]
    [ComImport,
    ClassInterface(ClassInterfaceType.None),
    Guid("AF4CB2DF-0293-433C-9FC4-D2ACDD54B259"), 
    TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscInformationDiscoveryClass : ICscInformationDiscovery, CscInformationDiscovery, _ICscInformationDiscoveryEvents_Event
    {
        /// <summary>
        /// Returns a document ID addressed by a cluster index and a document index, both passed in
        /// as I4.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall),
        SpecialName,
        DispId(5)]
        public virtual extern int get_DocumentIDOfCluster([In][MarshalAs(UnmanagedType.I4)]int clusterIndex, [In][MarshalAs(UnmanagedType.I4)]int DocumentIndex);
        
        /// <summary>
        /// Uses the same addressing as get_DocumentIDOfCluster but returns the document's file name
        /// as a BSTR.
        /// </summary>
        [DispId(6),
        SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string get_DocumentFilenameOfCluster([In][MarshalAs(UnmanagedType.I4)]int clusterIndex, [In][MarshalAs(UnmanagedType.I4)]int DocumentIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall),
        DispId(7)]
        public virtual extern void UpdateDocumentLabels();
        
        /// <summary>
        /// Looks up a label by its position and returns it as a BSTR converted to a .NET string.
        /// </summary>
        [DispId(8),
        SpecialName,
        MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_DocumentLabel([In][MarshalAs(UnmanagedType.I4)]int labelIndex);
        
        /// <summary>
        /// Labels a document, addressed by cluster and document index, with a caller-supplied
        /// string; MarkDocumentWithDocID takes a document ID instead.
        /// </summary>
        [DispId(9),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void MarkDocument([In][MarshalAs(UnmanagedType.I4)]int clusterIndex, [In][MarshalAs(UnmanagedType.I4)]int DocumentIndex, [In][MarshalAs(UnmanagedType.BStr)]string userLabel);
        
        /// <summary>
        /// Labels can be removed or renamed either by index or by name, and each form is a separate
        /// native call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall),
        DispId(10)]
        public virtual extern void RemoveDocumentLabelByIndex([In][MarshalAs(UnmanagedType.I4)]int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall),
        DispId(11)]
        public virtual extern void RemoveDocumentLabelByName([In][MarshalAs(UnmanagedType.BStr)]string label);
        
        [MethodImpl(MethodImplOptions.InternalCall),
        DispId(13)]
        public virtual extern void Reset();
        
        [MethodImpl(MethodImplOptions.InternalCall),
        SpecialName,
        DispId(15)]
        public virtual extern int get_GroupRepresentive([In][MarshalAs(UnmanagedType.I4)]int clusterIndex);
        
        /// <summary>
        /// Interesting clusters have their own set of accessors, parallel to the plain cluster
        /// getters, keyed by cluster index and, where needed, document index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall),
        SpecialName,
        DispId(17)]
        public virtual extern int get_InterestingClusterSize([In][MarshalAs(UnmanagedType.I4)]int clusterIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall),
        SpecialName,
        DispId(18)]
        public virtual extern int get_DocumentIDOfInterestingCluster([In][MarshalAs(UnmanagedType.I4)]int clusterIndex, [In][MarshalAs(UnmanagedType.I4)]int DocumentIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall),
        SpecialName,
        DispId(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_DocumentFilenameOfInterestingCluster([In][MarshalAs(UnmanagedType.I4)]int clusterIndex, [In][MarshalAs(UnmanagedType.I4)]int DocumentIndex);
        
        [DispId(22),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void MarkDocumentWithDocID([In][MarshalAs(UnmanagedType.I4)]int docId, [In][MarshalAs(UnmanagedType.BStr)]string userLabel);
        
        [DispId(23),
        SpecialName,
        MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_DocumentFilenameByID([In][MarshalAs(UnmanagedType.I4)]int docId);
        
        [DispId(24),
        SpecialName,
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int get_ClusterOfDocumentByID([In][MarshalAs(UnmanagedType.I4)]int docId);
        
        [MethodImpl(MethodImplOptions.InternalCall),
        SpecialName,
        DispId(25)]
        public virtual extern int get_GroupRepresentiveOfInterestingCluster([In][MarshalAs(UnmanagedType.I4)]int clusterIndex);
        
        [DispId(27),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Cluster();
        
        [DispId(29),
        SpecialName,
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int get_UnclassifiedDocumentByIndex([In][MarshalAs(UnmanagedType.I4)]int Index);
        
        [DispId(30),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RenameDocumentLabelByIndex([In][MarshalAs(UnmanagedType.I4)]int Index, [In][MarshalAs(UnmanagedType.BStr)]string newLabel);
        
        [DispId(31),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RenameDocumentLabelByName([In][MarshalAs(UnmanagedType.BStr)]string oldLabel, [In][MarshalAs(UnmanagedType.BStr)]string newLabel);
        
        /// <summary>
        /// Returns a managed bool for a given document ID.
        /// </summary>
        [DispId(32),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool IsDocumentMarked([In][MarshalAs(UnmanagedType.I4)]int docId);
        
        /// <summary>
        /// Layout separation can target a category either by int ID or by name.
        /// </summary>
        [DispId(33),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SeperateLayoutsByID([In][MarshalAs(UnmanagedType.I4)]int catId);
        
        [MethodImpl(MethodImplOptions.InternalCall),
        DispId(34)]
        public virtual extern void SeperateLayoutsByName([In][MarshalAs(UnmanagedType.BStr)]string category);
        
        /// <summary>
        /// Both confidence getters return a 32-bit float for a given document ID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall),
        SpecialName,
        DispId(36)]
        public virtual extern float get_ContentConfidence([In][MarshalAs(UnmanagedType.I4)]int docId);
        
        [DispId(37),
        SpecialName,
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern float get_LayoutConfidence([In][MarshalAs(UnmanagedType.I4)]int docId);
        
        /// <summary>
        /// The folder argument crosses as a COM interface pointer, so the component receives a
        /// reference to the caller's folder object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall),
        DispId(40)]
        public virtual extern void SetXFolder([In][MarshalAs(UnmanagedType.Interface)]ICscXFolder pXFolder);
    }
    
    /// <summary>
    /// The settings class follows the same extern pattern, with two parameterless calls that select
    /// a ranking method.
    /// </summary>
    [ComImport,
    Guid("DB68DB76-FC74-4B15-8C7D-8FEA6B47C894"), 
    ClassInterface(ClassInterfaceType.None),
    TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscInformationDiscoverySettingsClass : ICscInformationDiscoverySettings, CscInformationDiscoverySettings
    {
        [DispId(17),
        MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RankingMethodFarthestAveDistance();
        
        [MethodImpl(MethodImplOptions.InternalCall),
        DispId(18)]
        public virtual extern void RankingMethodFarthestMinDistance();
    }
}
