// Members that callers use on the classifiers and the phrase and instruction lists and that no file of the first
// commit holds: each is added to the I... interface (after the members it holds, so that its slots stay) and to
// the ...Class that implements it.
namespace Galtarix.Cascade.AFC
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial interface ICscAFClassifier
    {
        /// <summary>
        /// The interface is dual, so its vtable slots follow member order. These members must
        /// therefore come after the interface's other members and keep this order, or calls through
        /// the vtable land on the wrong method. MaxFeatures is an int read and written under DispId
        /// 41.
        /// </summary>
        [DispId(41)]
        int MaxFeatures { [DispId(41), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(41), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// MaxFeatureLen and MinFeatureLen (DispIds 42 and 43) are plain ints. The managed side
        /// checks neither their range nor that the minimum stays below the maximum; the extern
        /// accessors pass values straight to the COM object.
        /// </summary>
        [DispId(42)]
        int MaxFeatureLen { [DispId(42), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(42), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(43)]
        int MinFeatureLen { [DispId(43), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(43), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// MinFreq, DispId 44, is an int read and written like the length limits.
        /// </summary>
        [DispId(44)]
        int MinFreq { [DispId(44), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(44), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// MinClassEntropy is the only double in the group and passes as an 8-byte floating value.
        /// </summary>
        [DispId(45)]
        double MinClassEntropy { [DispId(45), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(45), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// UseStrings and WordsBegin are bool, which these COM calls marshal as VARIANT_BOOL.
        /// </summary>
        [DispId(46)]
        bool UseStrings { [DispId(46), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(46), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(47)]
        bool WordsBegin { [DispId(47), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(47), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial class CscAFClassifierClass
    {
        /// <summary>
        /// Read-only members with DispIds 2 to 8 follow. Each has only a getter, so assigning to
        /// them does not compile, and the BSTR results arrive as managed strings.
        /// </summary>
        [DispId(2)]
        public virtual extern string ClassifierFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// ClassID is a read-only int at DispId 3.
        /// </summary>
        [DispId(3)]
        public virtual extern int ClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Name, ClsResultRepTag, TypeName, TypeDisplayName and ExternalRepTag all return BSTRs, at
        /// DispIds 4 to 8.
        /// </summary>
        [DispId(4)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(5)]
        public virtual extern string ClsResultRepTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(6)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(7)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(8)]
        public virtual extern string ExternalRepTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// The writable settings repeat DispIds 41 to 47 and the types from ICscAFClassifier. A
        /// class member whose type differed from the interface's would no longer implement it
        /// implicitly, and the class would fail to compile.
        /// </summary>
        [DispId(41)]
        public virtual extern int MaxFeatures { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(42)]
        public virtual extern int MaxFeatureLen { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(43)]
        public virtual extern int MinFeatureLen { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(44)]
        public virtual extern int MinFreq { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// This is a double here as on the interface; change both together or neither.
        /// </summary>
        [DispId(45)]
        public virtual extern double MinClassEntropy { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(46)]
        public virtual extern bool UseStrings { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// WordsBegin closes the group at DispId 47, the last slot added to ICscAFClassifier.
        /// </summary>
        [DispId(47)]
        public virtual extern bool WordsBegin { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscInstructionClassifier
    {
        /// <summary>
        /// The getter returns an interface pointer, which the runtime wraps in an object the caller
        /// uses as CscInstructions. There is no setter, so the list is changed only through its own
        /// Clear, Append and Remove members.
        /// </summary>
        [DispId(48)]
        CscInstructions Instructions { [DispId(48), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscInstructionClassifierClass
    {
        /// <summary>
        /// The instruction classifier's class repeats the same read-only members, DispIds 2 to 8,
        /// with the same BSTR and int types as the AF classifier.
        /// </summary>
        [DispId(2)]
        public virtual extern string ClassifierFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(3)]
        public virtual extern int ClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(4)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(5)]
        public virtual extern string ClsResultRepTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(6)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(7)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(8)]
        public virtual extern string ExternalRepTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Instructions keeps DispId 48 and the interface-pointer return of
        /// ICscInstructionClassifier, so the class implements that member implicitly.
        /// </summary>
        [DispId(48)]
        public virtual extern CscInstructions Instructions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscInstructionPhrases
    {
        /// <summary>
        /// DispId 0 is DISPID_VALUE, the default member, so late-bound callers can write phrases(i)
        /// and reach this indexer. Each element comes back as an interface pointer wrapped as
        /// CscInstructionPhrase.
        /// </summary>
        [DispId(0)]
        CscInstructionPhrase this[int index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Count is DispId 5 here, while the instruction list uses 7; DispIds belong to each
        /// interface, so the two need not agree.
        /// </summary>
        [DispId(5)]
        int Count { [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
    }

    public partial class CscInstructionPhrasesClass
    {
        /// <summary>
        /// The class's indexer and Count carry the interface's DispIds 0 and 5.
        /// </summary>
        [DispId(0)]
        public virtual extern CscInstructionPhrase this[int index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
    }

    public partial class CscInstructionsClass
    {
        /// <summary>
        /// The instruction list class has the indexer at DispId 0, Count at 7 and Filter at 8, the
        /// same ids ICscInstructions declares.
        /// </summary>
        [DispId(0)]
        public virtual extern CscInstruction this[int index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Filter changes what Count and the indexer report. A loop should therefore set Filter
        /// first and read Count afterwards, or its bounds come from the unfiltered list.
        /// </summary>
        [DispId(8)]
        public virtual extern string Filter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    // Members that the designer (119) uses.
    public partial interface ICscInstructionClassifier
    {
        /// <summary>
        /// The three debugging members come after Instructions in the interface's slot order.
        /// DebuggingActive is a bool read and written under DispId 200.
        /// </summary>
        [DispId(200)]
        bool DebuggingActive { get; [param: In] set; }
        /// <summary>
        /// DebuggingTag crosses as a BSTR in both directions.
        /// </summary>
        [DispId(201)]
        string DebuggingTag { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// DebuggingClassId is an int that the managed side does not check against any class list.
        /// </summary>
        [DispId(202)]
        int DebuggingClassId { get; [param: In] set; }
    }

    public partial class CscInstructionClassifierClass
    {
        /// <summary>
        /// The class implements the three debugging members with DispIds 200 to 202 and the same
        /// types as the interface. Changing one side alone breaks the implicit implementation.
        /// </summary>
        [DispId(200)]
        public virtual extern bool DebuggingActive { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// The BSTR marshaling here must match the interface's DebuggingTag.
        /// </summary>
        [DispId(201)]
        public virtual extern string DebuggingTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// DebuggingClassId is an int at DispId 202, as on the interface.
        /// </summary>
        [DispId(202)]
        public virtual extern int DebuggingClassId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }
}
