// Wrapper types of this type library that callers or the library's own files use and that no file of the first
// commit holds, written from the files beside them: coclass interfaces (the Guid and interfaces of their ...Class),
// I... interfaces (the members of the ...Class that implements them, and the members that callers use), the
// ..._Events source interface and its ..._Event interface (from the sink helper and event provider). The project
// library's types that this library's interfaces name are declared here again, deriving from them. Guids that no
// file gives are derived from the type's name.
namespace Galtarix.Cascade.AFC
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("81C91EDF-90F8-44D5-8EA5-E74B731709E5"), CoClass(typeof(CscAFClassifierClass))]
    public partial interface CscAFClassifier : ICscAFClassifier, _ICscAFClassifierEvents_Event
    {
    }

    [ComImport, Guid("09F83542-C0DB-4EEB-84DB-86DB4A22DA50"), CoClass(typeof(CscInstructionClassifierClass))]
    public partial interface CscInstructionClassifier : ICscInstructionClassifier
    {
    }

    [ComImport, Guid("24E8DF11-D420-3A66-9B8B-95F92467C73C"), CoClass(typeof(CscInstructionClass))]
    public partial interface CscInstruction : ICscInstruction
    {
    }

    [ComImport, Guid("8CC85A0E-D753-3011-8E66-E5756BE0F92B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscInstruction
    {
        /// <summary>
        /// As a dual interface with no InterfaceType attribute, its vtable slots follow the order
        /// here: Phrases, ClassID, Relevance, SearchExact. Phrases is read-only and returns an
        /// interface pointer that the runtime wraps as CscInstructionPhrases. That list is read
        /// through its DispId 0 indexer and its Count.
        /// </summary>
        [DispId(1)]
        CscInstructionPhrases Phrases { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// ClassID is an int read and written under DispId 2. ICscInstructions.Filter takes a class
        /// id as text, so an instruction with ClassID 3 is one that a Filter of "3" keeps.
        /// </summary>
        [DispId(2)]
        int ClassID { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Relevance is a plain int; no range is enforced on the managed side.
        /// </summary>
        [DispId(3)]
        int Relevance { [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// SearchExact is a bool, marshaled as VARIANT_BOOL in these COM calls.
        /// </summary>
        [DispId(4)]
        bool SearchExact { [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }

    [ComImport, Guid("24E8DF11-D420-3A66-9B8B-95F92467C73C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscInstructionClass : ICscInstruction, CscInstruction
    {
        /// <summary>
        /// The class members are extern with InternalCall, so the runtime forwards each call to the
        /// COM object. Their DispIds 1 to 4 and their types match ICscInstruction, which the class
        /// implements implicitly.
        /// </summary>
        [DispId(1)]
        public virtual extern CscInstructionPhrases Phrases { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// ClassID keeps DispId 2 and int, as on the interface.
        /// </summary>
        [DispId(2)]
        public virtual extern int ClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Relevance keeps DispId 3 and int.
        /// </summary>
        [DispId(3)]
        public virtual extern int Relevance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// SearchExact keeps DispId 4 and bool.
        /// </summary>
        [DispId(4)]
        public virtual extern bool SearchExact { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }

    [ComImport, Guid("7912979F-7CB4-3AEF-A321-E246EA6AB6E1"), CoClass(typeof(CscInstructionPhraseClass))]
    public partial interface CscInstructionPhrase : ICscInstructionPhrase
    {
    }

    [ComImport, Guid("0F1F288D-FA43-3CF4-A1ED-73EEE892B9BE"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscInstructionPhrase
    {
        /// <summary>
        /// Phrase is a read-write string marshaled as BSTR under DispId 1, the first vtable slot.
        /// </summary>
        [DispId(1)]
        string Phrase { [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// NotFlag is a read-write bool at DispId 2, in the slot after Phrase.
        /// </summary>
        [DispId(2)]
        bool NotFlag { [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }

    [ComImport, Guid("7912979F-7CB4-3AEF-A321-E246EA6AB6E1"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscInstructionPhraseClass : ICscInstructionPhrase, CscInstructionPhrase
    {
        /// <summary>
        /// The class matches Phrase's DispId 1 and BSTR marshaling on both accessors.
        /// </summary>
        [DispId(1)]
        public virtual extern string Phrase { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// NotFlag keeps DispId 2 and bool, as the interface declares.
        /// </summary>
        [DispId(2)]
        public virtual extern bool NotFlag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }

    [ComImport, Guid("842D724E-14EF-4BA1-BDCC-071CA901417E"), CoClass(typeof(CscInstructionPhrasesClass))]
    public partial interface CscInstructionPhrases : ICscInstructionPhrases
    {
    }

    [ComImport, Guid("C2DABC27-9A55-4EE2-8FAF-D3A17A632D70"), CoClass(typeof(CscInstructionsClass))]
    public partial interface CscInstructions : ICscInstructions
    {
    }

    /// <summary>
    /// Filter narrows Count and the indexer to the instructions of one class (its id as text).
    /// </summary>
    [ComImport, Guid("303A8B4C-4BCC-3BAB-BAC9-DA8FA07BABCD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscInstructions
    {
        /// <summary>
        /// Vtable slots follow declaration order, so Clear, Append, Remove and RemoveByID keep
        /// their places ahead of the indexer, Count and Filter. Clear takes no arguments.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// Append receives an interface pointer. An instruction made with `new CscInstruction()`,
        /// which creates a CscInstructionClass object, can be passed to it.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] CscInstruction NewInstr);
        /// <summary>
        /// Remove takes an int index and RemoveByID an int id. Neither uses PreserveSig, so a
        /// failing HRESULT reaches the caller as an exception, not as a return value.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([In] int index);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveByID([In] int ID);
        /// <summary>
        /// DispId 0 makes the indexer the default member for late-bound callers. While Filter is
        /// set, it sees only the instructions Filter keeps.
        /// </summary>
        [DispId(0)]
        CscInstruction this[int index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Count is read-only and reflects the current Filter, so it should be read after Filter is
        /// set.
        /// </summary>
        [DispId(7)]
        int Count { [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Filter is a BSTR read and written under DispId 8. For example, setting it to "3" makes
        /// Count and the indexer cover only instructions whose ClassID is 3.
        /// </summary>
        [DispId(8)]
        string Filter { [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    [ComImport, Guid("4D8D9729-0A02-4E4D-922A-3A6678C87219"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public partial interface _ICscAFClassifierEvents
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("9C483533-4F13-373C-B9D5-95437ED79F8B")]
    public partial interface _ICscAFClassifierEvents_Event
    {
    }

    [ComImport, Guid("4E7F6DED-92C8-391A-BF8D-CABE975C3E75"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscView : Galtarix.Cascade.Project.ICscView
    {
    }

    [ComImport, Guid("118E2E82-C120-35C6-8892-47B93A042159"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscRepresentation : Galtarix.Cascade.Project.ICscRepresentation
    {
    }

    [ComImport, Guid("F2C04F92-DE32-4407-A6CD-775ED5636C2D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscRepresentations : Galtarix.Cascade.Project.ICscRepresentations
    {
    }

    [ComImport, Guid("1287E1C9-FDB6-4A2D-AE63-050811D7D6F3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscResult : Galtarix.Cascade.Project.ICscResult
    {
    }
}
