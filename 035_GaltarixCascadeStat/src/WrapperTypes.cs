// Wrapper types of this type library that its own files and the ActiveX wrapper beside them use and that no file
// of the first commit holds, written from those files: the control's interface (the members of the ActiveX wrapper,
// with the DispIds it gives, and of the ...Class), its coclass interface (the Guid and interfaces of the ...Class),
// the ..._Events source interface (from the event multicaster and the event provider's connection point), and the
// members of the ...Class that it lacks. The control takes the project library's types. The Guid that no file
// gives is derived from the type's name.
namespace Galtarix.Cascade.Stat
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;

    [ComImport, Guid("E6C93D7D-0FEE-39F9-B6F7-8136D0E30539"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscErrorMatrix
    {
        /// <summary>
        /// This interface is dual, so callers bind both by vtable slot in declaration order and by
        /// DispId. Inserting, removing or reordering members breaks early-bound callers even if
        /// every id stays right. InternalCall on ComImport members makes the runtime forward each
        /// call to the COM object.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Display([MarshalAs(UnmanagedType.Interface)] ICscProject pProject, [MarshalAs(UnmanagedType.Interface)] ICscDocNode pRootNode);

        /// <summary>
        /// A late-bound IDispatch caller finds a member by its DispId alone, so each id must stay
        /// unique within the interface.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        /// <summary>
        /// The DispId is on the property and on both accessors, so get and set resolve to id 3.
        /// [param: In] marshals the value only into the control.
        /// </summary>
        [DispId(3)]
        double HeightZoomFactor { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(4)]
        double RelativeThreshold { [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// SelectionRow is a read-write int with id 5.
        /// </summary>
        [DispId(5)]
        int SelectionRow { [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// Row and Column are passed by value and the count comes back as the return value.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        int GetDocumentCount(int Row, int Column);

        /// <summary>
        /// This is a plain method with a getter-style name, so C# code calls it as a method with a
        /// class id, not as a property.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        int get_RefDocCount(int classID);

        /// <summary>
        /// AbsoluteThreshold has id 8 and sits after get_RefDocCount in slot order, apart from
        /// RelativeThreshold at 4.
        /// </summary>
        [DispId(8)]
        double AbsoluteThreshold { [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// The result comes back as a SAFEARRAY of VT_DISPATCH elements, which the marshaller turns
        /// into an ICscDocNode array. The two ints are marked In, so they are only sent.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        void FilterDocNodes([In] int DefClassID, [In] int ClsClassId, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_DISPATCH)] out ICscDocNode[] ppDocNodes);

        /// <summary>
        /// AmbientR through SpecularA are twelve float properties in three groups of four. They
        /// carry DispIds 10 to 21 in R, G, B, A order. Each is read and set on its own, so changing
        /// one group takes four calls.
        /// </summary>
        [DispId(10)]
        float AmbientR { [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(11)]
        float AmbientG { [DispId(11), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(11), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(12)]
        float AmbientB { [DispId(12), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(12), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(13)]
        float AmbientA { [DispId(13), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(13), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// The Diffuse group follows with ids 14 to 17 in the same channel order.
        /// </summary>
        [DispId(14)]
        float DiffuseR { [DispId(14), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(14), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(15)]
        float DiffuseG { [DispId(15), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(15), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(16)]
        float DiffuseB { [DispId(16), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(16), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(17)]
        float DiffuseA { [DispId(17), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(17), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// The Specular group ends the run with ids 18 to 21.
        /// </summary>
        [DispId(18)]
        float SpecularR { [DispId(18), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(18), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(19)]
        float SpecularG { [DispId(19), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(19), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(20)]
        float SpecularB { [DispId(20), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(20), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(21)]
        float SpecularA { [DispId(21), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(21), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// In COM interop a bool on an interface member marshals as VARIANT_BOOL by default.
        /// </summary>
        [DispId(22)]
        bool DisplayStatisticValues { [DispId(22), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(22), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// Precision, Recall, BetaValue and the document counts up to id 29 have getters only, so
        /// assigning them does not compile.
        /// </summary>
        [DispId(23)]
        double Precision { [DispId(23), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(24)]
        double Recall { [DispId(24), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(25)]
        double BetaValue { [DispId(25), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(26)]
        int DocumentCount { [DispId(26), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(27)]
        int CorrectDocuments { [DispId(27), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(28)]
        int IncorrectDocuments { [DispId(28), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(29)]
        int UnclassifiedDocuments { [DispId(29), MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// UseHierarchicalClassification and DisplayUnclassifiedDocs are read-write bools with ids
        /// 30 and 31.
        /// </summary>
        [DispId(30)]
        bool UseHierarchicalClassification { [DispId(30), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(30), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(31)]
        bool DisplayUnclassifiedDocs { [DispId(31), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(31), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// RefreshDisplay keeps id 32 and its slot between 31 and 33.
        /// </summary>
        [DispId(32), MethodImpl(MethodImplOptions.InternalCall)]
        void RefreshDisplay();

        /// <summary>
        /// ExceptionDocuments has id 33, after RefreshDisplay, so it sits apart from the other
        /// read-only counts 26 to 29 in both ids and slot order.
        /// </summary>
        [DispId(33)]
        int ExceptionDocuments { [DispId(33), MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Calculate takes the same two arguments as Display. Each is marshalled as an interface
        /// pointer for its own type, not as IDispatch or a variant.
        /// </summary>
        [DispId(34), MethodImpl(MethodImplOptions.InternalCall)]
        void Calculate([MarshalAs(UnmanagedType.Interface)] ICscProject pProject, [MarshalAs(UnmanagedType.Interface)] ICscDocNode pRootNode);

        /// <summary>
        /// ReleaseMouseStatus holds the last slot. New members must come after it so that earlier
        /// slots stay where callers expect them.
        /// </summary>
        [DispId(35), MethodImpl(MethodImplOptions.InternalCall)]
        void ReleaseMouseStatus();
    }

    [ComImport, Guid("8223ABC0-EBDB-4AE7-8F6F-F993C3C3B5F3"), CoClass(typeof(CscErrorMatrixClass))]
    public partial interface CscErrorMatrix : ICscErrorMatrix, _ICscErrorMatrixEvents_Event
    {
    }

    public partial class CscErrorMatrixClass
    {
        /// <summary>
        /// On the class the DispId is on the property only, and the extern accessors have no body;
        /// InternalCall routes them to the COM object. Each id here equals the interface's id for
        /// the same member.
        /// </summary>
        [DispId(3)]
        public virtual extern double HeightZoomFactor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(4)]
        public virtual extern double RelativeThreshold { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(5)]
        public virtual extern int SelectionRow { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// AbsoluteThreshold is declared next to RelativeThreshold with id 8. The attribute, not
        /// the position in this class, gives the id.
        /// </summary>
        [DispId(8)]
        public virtual extern double AbsoluteThreshold { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// The twelve colour-channel properties repeat the interface's ids 10 to 21 one for one.
        /// </summary>
        [DispId(10)]
        public virtual extern float AmbientR { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(11)]
        public virtual extern float AmbientG { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(12)]
        public virtual extern float AmbientB { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(13)]
        public virtual extern float AmbientA { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(14)]
        public virtual extern float DiffuseR { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(15)]
        public virtual extern float DiffuseG { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(16)]
        public virtual extern float DiffuseB { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(17)]
        public virtual extern float DiffuseA { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(18)]
        public virtual extern float SpecularR { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(19)]
        public virtual extern float SpecularG { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(20)]
        public virtual extern float SpecularB { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(21)]
        public virtual extern float SpecularA { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// DisplayStatisticValues keeps id 22 as on the interface.
        /// </summary>
        [DispId(22)]
        public virtual extern bool DisplayStatisticValues { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// The read-only members stay read-only on the class: only a getter is extern.
        /// </summary>
        [DispId(23)]
        public virtual extern double Precision { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(24)]
        public virtual extern double Recall { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(25)]
        public virtual extern double BetaValue { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(26)]
        public virtual extern int DocumentCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(27)]
        public virtual extern int CorrectDocuments { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(28)]
        public virtual extern int IncorrectDocuments { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(29)]
        public virtual extern int UnclassifiedDocuments { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// These two read-write bools keep ids 30 and 31.
        /// </summary>
        [DispId(30)]
        public virtual extern bool UseHierarchicalClassification { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(31)]
        public virtual extern bool DisplayUnclassifiedDocs { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// ExceptionDocuments is read-only with id 33, as on the interface.
        /// </summary>
        [DispId(33)]
        public virtual extern int ExceptionDocuments { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// This is a virtual extern method with DispId 7, matching the interface declaration.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int get_RefDocCount(int classID);

        /// <summary>
        /// There is one extern add_/remove_ pair per event, with names in the form of event
        /// accessors. Each takes the delegate type named after its event and carries no DispId.
        /// </summary>
        public virtual extern void add_BoxClicked(_ICscErrorMatrixEvents_BoxClickedEventHandler handler);

        public virtual extern void remove_BoxClicked(_ICscErrorMatrixEvents_BoxClickedEventHandler handler);

        /// <summary>
        /// The double-click pair takes the BoxDblClicked delegate type.
        /// </summary>
        public virtual extern void add_BoxDblClicked(_ICscErrorMatrixEvents_BoxDblClickedEventHandler handler);

        public virtual extern void remove_BoxDblClicked(_ICscErrorMatrixEvents_BoxDblClickedEventHandler handler);

        /// <summary>
        /// The mouse-over pair takes the MouseOverBox delegate type.
        /// </summary>
        public virtual extern void add_MouseOverBox(_ICscErrorMatrixEvents_MouseOverBoxEventHandler handler);

        public virtual extern void remove_MouseOverBox(_ICscErrorMatrixEvents_MouseOverBoxEventHandler handler);

        /// <summary>
        /// MouseOutOfBox handlers use the parameterless delegate declared below, which matches the
        /// event that carries no arguments.
        /// </summary>
        public virtual extern void add_MouseOutOfBox(_ICscErrorMatrixEvents_MouseOutOfBoxEventHandler handler);

        public virtual extern void remove_MouseOutOfBox(_ICscErrorMatrixEvents_MouseOutOfBoxEventHandler handler);
    }

    [ComImport, Guid("9E080AEA-712A-490C-8750-2E67D141FCDF"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public partial interface _ICscErrorMatrixEvents
    {
        /// <summary>
        /// This interface is IDispatch-only, so events arrive through Invoke by DispId. Only ids,
        /// argument order and argument types must match, not member order. BoxClicked,
        /// BoxDblClicked and MouseOverBox share one signature: a mouse button, two class ids and a
        /// document count.
        /// </summary>
        [DispId(1)]
        void BoxClicked(int mouseButton, int srcClassId, int clsClassId, int docCount);
        [DispId(2)]
        void BoxDblClicked(int mouseButton, int srcClassId, int clsClassId, int docCount);
        /// <summary>
        /// MouseOverBox has the same four int arguments, in the same order, as the click events.
        /// </summary>
        [DispId(3)]
        void MouseOverBox(int mouseButton, int srcClassId, int clsClassId, int docCount);
        /// <summary>
        /// A MouseOutOfBox handler receives no button, class ids or count.
        /// </summary>
        [DispId(4)]
        void MouseOutOfBox();
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate type out of COM's view. It serves only as the managed
    /// handler type for add_MouseOutOfBox and remove_MouseOutOfBox.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscErrorMatrixEvents_MouseOutOfBoxEventHandler();
}
