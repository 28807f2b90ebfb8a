// Members that callers in the suite use on this type library's types and that no file of the first commit holds
// (the wrapper files hold few of the properties): written from the calls, with the types that the calls give
// (object where they give none). Each sits on the interface that the caller's expression has, and each
// coclass ...Class that implements that interface implements it. DispIds that no file gives follow the highest
// one of the type.
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial interface ICscCDocPage
    {
        /// <summary>
        /// The engine returns an interface pointer, which the runtime wraps in a callable wrapper
        /// typed ICscResult. A null pointer arrives as null, so test the result before calling
        /// BestClassId, FinalClassCount or any other member on it.
        /// </summary>
        [DispId(36)]
        ICscResult ClassificationResult { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Getter and setter share dispatch identifier 37. The bool crosses as a VARIANT_BOOL, the
        /// default for COM interface members, so assigning true sends -1 and false sends 0.
        /// </summary>
        [DispId(37)]
        bool ExecuteOCR { get; [param: In] set; }

        /// <summary>
        /// Identifier 51 is out of sequence with its neighbours. On a dispatch interface only the
        /// identifier picks the engine member, so moving this declaration changes nothing, but
        /// changing 51 would send the call to another member.
        /// </summary>
        [DispId(51)]
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only, with no setter, so code that assigns Height fails to compile rather than at
        /// run time. Each read, like every property read in this file, is one separate call across
        /// the COM boundary.
        /// </summary>
        [DispId(38)]
        int Height { get; }

        /// <summary>
        /// IndexOfSourceFile (identifier 39) and SourceFileIndex (identifier 44) are two distinct
        /// engine members. Nothing in these declarations makes them return the same number, so a
        /// caller should keep to the one its logic was written against.
        /// </summary>
        [DispId(39)]
        int IndexOfSourceFile { get; }

        /// <summary>
        /// Read-only here. ICscXDocInfo, ICscXFolder, ICscXFolderField and ICscXDocTableCell
        /// declare LongTag with a setter, so a value cannot be written through a page the way it
        /// can through those types.
        /// </summary>
        [DispId(40)]
        int LongTag { get; }

        /// <summary>
        /// A string form of the page classification, separate from the ClassificationResult object
        /// above. It crosses as a BSTR, which the runtime copies into a managed string before
        /// freeing it.
        /// </summary>
        [DispId(41)]
        string PageClassificationResult { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// A third integer position, separate from both IndexOfSourceFile and SourceFileIndex,
        /// under its own identifier 42.
        /// </summary>
        [DispId(42)]
        int PageIndexInSourceFile { get; }

        /// <summary>
        /// The enum crosses as its underlying integer. An engine value that CscXDocRotationTypeEnum
        /// does not name still arrives, as an unnamed enum value, with no error, so a switch over
        /// this property needs a default branch.
        /// </summary>
        [DispId(43)]
        CscXDocRotationTypeEnum Rotation { get; [param: In] set; }

        /// <summary>
        /// The second of the two source-file integers (see identifier 39). It is read-only, so the
        /// page cannot be reassigned to another source file through this member.
        /// </summary>
        [DispId(44)]
        int SourceFileIndex { get; }

        /// <summary>
        /// A BSTR string. A null BSTR from the engine becomes null rather than an empty string, so
        /// string methods called on the result need a null check first.
        /// </summary>
        [DispId(45)]
        string SourceFileName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Typed object because the value arrives as a VARIANT, which the runtime converts to the
        /// managed type its variant type maps to: VT_I4 to a boxed int, VT_BOOL to a boxed bool,
        /// VT_EMPTY to null. Callers must check the runtime type before casting.
        /// </summary>
        [DispId(46)]
        object SplitPage { [return: MarshalAs(UnmanagedType.Struct)] get; }

        /// <summary>
        /// A second OCR flag with its own identifier 47. The declaration does not link it to
        /// ExecuteOCR; any interplay between the two is decided by the engine. Both cross as
        /// VARIANT_BOOL on set.
        /// </summary>
        [DispId(47)]
        bool SuppressOCR { get; [param: In] set; }

        /// <summary>
        /// Width and Height are both read-only. Unlike ICscMasterCell or ICscXDocField, a page's
        /// size cannot be changed through this interface.
        /// </summary>
        [DispId(48)]
        int Width { get; }

        /// <summary>
        /// XRes and YRes are separate integers, so a page can report different horizontal and
        /// vertical values. Code that converts pixels to physical length should use XRes for
        /// horizontal and YRes for vertical distances.
        /// </summary>
        [DispId(49)]
        int XRes { get; }

        /// <summary>
        /// Identifier 50. Read-only, so a resolution cannot be assigned to the page through this
        /// interface.
        /// </summary>
        [DispId(50)]
        int YRes { get; }

        /// <summary>
        /// Identifier 52 follows GUID's 51. The int is returned as-is, with no check on this side
        /// that it matches any particular pixel format.
        /// </summary>
        [DispId(52)]
        int BitsPerPixel { get; }

        /// <summary>
        /// A VARIANT_BOOL read: the engine's -1 becomes true and 0 becomes false. Like every getter
        /// here it is re-evaluated on each read, so a value read earlier can go stale.
        /// </summary>
        [DispId(53)]
        bool IsImageLoaded { get; }
    }

    public partial class CscCDocPageClass
    {
        /// <summary>
        /// This class member, like every member of the ...Class types in this file, is extern with
        /// MethodImplOptions.InternalCall and MethodCodeType.Runtime. There is no C# body; the
        /// runtime forwards each call through COM interop to the engine object the class wraps.
        /// Virtual lets a derived class override it.
        /// </summary>
        [DispId(36)]
        public virtual extern ICscResult ClassificationResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The class repeats identifier 37 from ICscCDocPage, so calls through the class and
        /// through the interface reach the same engine member. Changing one without the other would
        /// split the two routes.
        /// </summary>
        [DispId(37)]
        public virtual extern bool ExecuteOCR { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 51 must stay equal to the interface's value for GUID; the string arrives as a
        /// freshly allocated managed copy on each read.
        /// </summary>
        [DispId(51)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only here as on the interface; the getter alone carries the InternalCall attribute
        /// because there is no setter to forward.
        /// </summary>
        [DispId(38)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(39)]
        public virtual extern int IndexOfSourceFile { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Read-only int forwarded by identifier 40. Contrast the settable LongTag on
        /// CscXDocInfoClass and CscXFolderClass.
        /// </summary>
        [DispId(40)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(41)]
        public virtual extern string PageClassificationResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(42)]
        public virtual extern int PageIndexInSourceFile { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Both accessors carry their own MethodImpl attribute because the runtime supplies each
        /// body separately. The set sends the enum's underlying integer.
        /// </summary>
        [DispId(43)]
        public virtual extern CscXDocRotationTypeEnum Rotation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 44, matching ICscCDocPage.SourceFileIndex.
        /// </summary>
        [DispId(44)]
        public virtual extern int SourceFileIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(45)]
        public virtual extern string SourceFileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The getter's return is marshalled as a VARIANT (UnmanagedType.Struct), so the managed
        /// result is object, and its runtime type depends on what the engine puts in the variant.
        /// </summary>
        [DispId(46)]
        public virtual extern object SplitPage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        /// <summary>
        /// Get and set both forward to identifier 47. The set's [In] means nothing is copied back
        /// after the call.
        /// </summary>
        [DispId(47)]
        public virtual extern bool SuppressOCR { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(48)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(49)]
        public virtual extern int XRes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(50)]
        public virtual extern int YRes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 52, matching ICscCDocPage.BitsPerPixel.
        /// </summary>
        [DispId(52)]
        public virtual extern int BitsPerPixel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 53, matching the interface. The VARIANT_BOOL result is converted to a managed
        /// bool on each read.
        /// </summary>
        [DispId(53)]
        public virtual extern bool IsImageLoaded { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscCDocPages
    {
        /// <summary>
        /// Count is fetched on every access. A loop that tests Count in its condition makes one
        /// cross-boundary call per pass, so copy it to a local when the collection does not change
        /// during the loop.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// ItemByIndex returns the interface ICscCDocPage, while the indexer and get_ItemByIndex
        /// return the coclass type CscCDocPage. The three use identifiers 6, 0 and 8, so each is a
        /// separate engine member.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscCDocPage ItemByIndex([In] int Index);

        /// <summary>
        /// Identifier 0 is DISPID_VALUE, the default member, which is why it is declared as the C#
        /// indexer. pages[i] compiles to a call on it, and late-bound callers reach it without
        /// naming a member.
        /// </summary>
        [DispId(0)]
        CscCDocPage this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// A method-style accessor with its own identifier 8. It is not the same dispatch member as
        /// ItemByIndex (identifier 6), even though the names differ only by the prefix.
        /// </summary>
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscCDocPage get_ItemByIndex([In] int Index);
    }

    public partial class CscCDocPagesClass
    {
        /// <summary>
        /// Forwards to identifier 5, the same as ICscCDocPages.Count.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// For methods the MethodImpl attribute sits on the method itself, next to DispId, instead
        /// of on accessors. The call still goes straight to the engine through interop.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscCDocPage ItemByIndex([In] int Index);

        /// <summary>
        /// The class indexer keeps identifier 0, so indexing a CscCDocPagesClass instance and
        /// indexing through the interface reach the same default member.
        /// </summary>
        [DispId(0)]
        public virtual extern CscCDocPage this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 8. The [In] int is passed by value and never copied back.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscCDocPage get_ItemByIndex([In] int Index);
    }

    public partial interface ICscCDocSourceFile
    {
        /// <summary>
        /// FileName has a setter whose value is marshalled as an [In] BSTR. The managed string is
        /// copied into a BSTR for the call, and nothing the engine does to that copy comes back to
        /// the caller.
        /// </summary>
        [DispId(16)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Read-only string, identifier 17. A null BSTR arrives as null.
        /// </summary>
        [DispId(17)]
        string FileType { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Returned as a VARIANT. If the engine places an interface pointer in it, the caller
        /// receives a COM wrapper object; if it places nothing, null. Either way the caller must
        /// cast or test before use.
        /// </summary>
        [DispId(18)]
        object PDFDocument { [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial class CscCDocSourceFileClass
    {
        /// <summary>
        /// The class pairs identifier 16 with both accessors. The setter's MarshalAs(BStr) must
        /// match the interface's, so a string is marshalled the same way whichever type a caller
        /// holds.
        /// </summary>
        [DispId(16)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(17)]
        public virtual extern string FileType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The VARIANT-to-object conversion happens on each read, so two reads can give two
        /// distinct wrapper objects even when they refer to the same engine object.
        /// </summary>
        [DispId(18)]
        public virtual extern object PDFDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial interface ICscCDocSourceFiles
    {
        /// <summary>
        /// Identifier 9. Each read is a fresh call, so the count reflects the engine's state at the
        /// moment of the call.
        /// </summary>
        [DispId(9)]
        int Count { get; }

        /// <summary>
        /// Unlike ICscCDocPages.ItemByIndex, this one returns the coclass type CscCDocSourceFile
        /// rather than the interface, so its result can be used where either the class-typed or the
        /// interface-typed value is expected.
        /// </summary>
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscCDocSourceFile ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0, exposed as the C# indexer.
        /// </summary>
        [DispId(0)]
        CscCDocSourceFile this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 12, separate from ItemByIndex's 10. Both take an [In] int.
        /// </summary>
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscCDocSourceFile get_ItemByIndex([In] int Index);
    }

    public partial class CscCDocSourceFilesClass
    {
        /// <summary>
        /// Forwards Count by identifier 9 to the engine.
        /// </summary>
        [DispId(9)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscCDocSourceFile ItemByIndex([In] int Index);

        /// <summary>
        /// Identifier 0 on the class as on the interface, so indexing either type reaches the
        /// default member.
        /// </summary>
        [DispId(0)]
        public virtual extern CscCDocSourceFile this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscCDocSourceFile get_ItemByIndex([In] int Index);
    }

    public partial interface ICscCDocument
    {
        /// <summary>
        /// Returns CscCDocPages, the page collection of the source-level document. Each read hands
        /// back a wrapper around whatever collection object the engine returns.
        /// </summary>
        [DispId(9)]
        CscCDocPages Pages { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// A read-only VARIANT_BOOL. Nothing here stops callers from calling setters on pages or
        /// source files when it is true; that check, if any, is the engine's.
        /// </summary>
        [DispId(10)]
        bool ReadOnly { get; }

        /// <summary>
        /// Source files of this document as a CscCDocSourceFiles collection, identifier 11.
        /// </summary>
        [DispId(11)]
        CscCDocSourceFiles SourceFiles { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscCDocumentClass
    {
        /// <summary>
        /// Identifier 9, matching ICscCDocument.Pages.
        /// </summary>
        [DispId(9)]
        public virtual extern CscCDocPages Pages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 10. The result is converted from VARIANT_BOOL on each read.
        /// </summary>
        [DispId(10)]
        public virtual extern bool ReadOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 11, matching the interface.
        /// </summary>
        [DispId(11)]
        public virtual extern CscCDocSourceFiles SourceFiles { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscColorConversion
    {
        /// <summary>
        /// Nothing on this side checks the value. Any int, negative or very large, goes to the
        /// engine, which alone decides what it accepts.
        /// </summary>
        [DispId(1)]
        int ContrastSensitivity { get; [param: In] set; }

        /// <summary>
        /// Settable int under identifier 2, unchecked on this side like ContrastSensitivity.
        /// </summary>
        [DispId(2)]
        int NoiseSensitivity { get; [param: In] set; }
    }

    public partial interface ICscDocumentReview
    {
        /// <summary>
        /// Read-only here. The forced-valid state is set through SetDocumentReviewForceValid on
        /// ICscXDocument or ICscXFolder, not through this member.
        /// </summary>
        [DispId(7)]
        bool ForceValid { get; }

        /// <summary>
        /// A VARIANT_BOOL read, identifier 8, independent in these declarations of ForceValid.
        /// </summary>
        [DispId(8)]
        bool IsProblem { get; }

        /// <summary>
        /// Returns the failures as a CscDocumentReviewRuleFailures collection, whose items are
        /// plain strings read through its indexer.
        /// </summary>
        [DispId(9)]
        CscDocumentReviewRuleFailures RuleFailures { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscDocumentReviewClass
    {
        /// <summary>
        /// Forwards to identifier 7, matching the interface.
        /// </summary>
        [DispId(7)]
        public virtual extern bool ForceValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8)]
        public virtual extern bool IsProblem { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 9. A null interface pointer from the engine arrives as null, so test before
        /// reading Count.
        /// </summary>
        [DispId(9)]
        public virtual extern CscDocumentReviewRuleFailures RuleFailures { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscDocumentReviewRuleFailures
    {
        /// <summary>
        /// Identifier 6. Read it once before looping over the indexer to avoid one extra call per
        /// pass.
        /// </summary>
        [DispId(6)]
        int Count { get; }

        /// <summary>
        /// The default member returns a BSTR rather than an object, so each failure is just its
        /// text. Callers cannot get further detail from an item through this interface.
        /// </summary>
        [DispId(0)]
        string this[[In] int Index] { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscDocumentReviewRuleFailuresClass
    {
        /// <summary>
        /// Identifier 6 on the class, matching the interface.
        /// </summary>
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0, so ruleFailures[i] works on both the class and the interface.
        /// </summary>
        [DispId(0)]
        public virtual extern string this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscFieldStatistic
    {
        /// <summary>
        /// One of four separate int counters (identifiers 1, 2, 5 and 6). This type exposes no
        /// total, so any sum is computed by the caller, for example 90 + 5 + 3 + 2 = 100 across all
        /// four.
        /// </summary>
        [DispId(1)]
        int CorrectConfidentChars { get; }

        /// <summary>
        /// The second counter, identifier 2. Each counter is fetched by its own call, so four reads
        /// are four calls.
        /// </summary>
        [DispId(2)]
        int CorrectUnconfidentChars { get; }

        /// <summary>
        /// Name as a BSTR, identifier 3. It is read-only; statistics are not renamed through this
        /// type.
        /// </summary>
        [DispId(3)]
        string FieldName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// A VARIANT_BOOL flag under identifier 4.
        /// </summary>
        [DispId(4)]
        bool FullKeyMode { get; }

        /// <summary>
        /// The third counter, identifier 5.
        /// </summary>
        [DispId(5)]
        int IncorrectConfidentChars { get; }

        /// <summary>
        /// The fourth counter, identifier 6.
        /// </summary>
        [DispId(6)]
        int IncorrectUnconfidentChars { get; }

        /// <summary>
        /// An int under identifier 7. ICscUsrStatistic has its own settable Keystrokes, a separate
        /// member on a separate interface.
        /// </summary>
        [DispId(7)]
        int Keystrokes { get; }
    }

    public partial class CscFieldStatisticClass
    {
        /// <summary>
        /// The class mirrors identifiers 1 to 7 from ICscFieldStatistic, one for one.
        /// </summary>
        [DispId(1)]
        public virtual extern int CorrectConfidentChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int CorrectUnconfidentChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern string FieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        public virtual extern bool FullKeyMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern int IncorrectConfidentChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6)]
        public virtual extern int IncorrectUnconfidentChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 7, matching the interface.
        /// </summary>
        [DispId(7)]
        public virtual extern int Keystrokes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscFieldStatistics
    {
        /// <summary>
        /// Identifier 26, unusually high for a two-member collection. Callers never see the number;
        /// it only has to match the engine.
        /// </summary>
        [DispId(26)]
        int Count { get; }

        /// <summary>
        /// Returns the coclass type CscFieldStatistic through the default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscFieldStatistic this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFieldStatisticsClass
    {
        /// <summary>
        /// Forwards Count by identifier 26.
        /// </summary>
        [DispId(26)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0, the default member, matching the interface.
        /// </summary>
        [DispId(0)]
        public virtual extern CscFieldStatistic this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscImage
    {
        /// <summary>
        /// An image with geometry and sampling data. Unlike ICscCDocPage, whose XRes and YRes are
        /// ints, this interface reports resolution as double (identifiers 6 and 7).
        /// </summary>
        [DispId(1)]
        int BitsPerSample { get; }

        /// <summary>
        /// Read-only int, identifier 2.
        /// </summary>
        [DispId(2)]
        int Height { get; }

        /// <summary>
        /// A VARIANT_BOOL read, identifier 3. It is a separate member from BitsPerSample and
        /// SamplesPerPixel; this declaration does not derive one from the others.
        /// </summary>
        [DispId(3)]
        bool IsBinary { get; }

        /// <summary>
        /// An int per pixel, identifier 4. Bits per pixel, if a caller needs it, is BitsPerSample
        /// times SamplesPerPixel computed on the managed side, for example 8 × 3 = 24.
        /// </summary>
        [DispId(4)]
        int SamplesPerPixel { get; }

        /// <summary>
        /// Read-only int, identifier 5.
        /// </summary>
        [DispId(5)]
        int Width { get; }

        /// <summary>
        /// A double, so a fractional resolution such as 299.5 arrives intact, where the int XRes on
        /// ICscCDocPage could not carry it.
        /// </summary>
        [DispId(6)]
        double XResolution { get; }

        /// <summary>
        /// Vertical counterpart of XResolution, identifier 7.
        /// </summary>
        [DispId(7)]
        double YResolution { get; }
    }

    public partial interface ICscLocatorAlternative
    {
        /// <summary>
        /// A double score, identifier 1. Nothing here fixes its range, so compare it only against
        /// thresholds of the same scale.
        /// </summary>
        [DispId(1)]
        double Confidence { get; }

        /// <summary>
        /// Height, Left, Top and Width (identifiers 2 to 5) are read-only ints. The alternative's
        /// rectangle cannot be moved through this interface.
        /// </summary>
        [DispId(2)]
        int Height { get; }

        /// <summary>
        /// Left edge, identifier 3.
        /// </summary>
        [DispId(3)]
        int Left { get; }

        /// <summary>
        /// Top edge, identifier 4.
        /// </summary>
        [DispId(4)]
        int Top { get; }

        /// <summary>
        /// Width, identifier 5.
        /// </summary>
        [DispId(5)]
        int Width { get; }
    }

    public partial class CscLocatorAlternativeClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 5 from ICscLocatorAlternative.
        /// </summary>
        [DispId(1)]
        public virtual extern double Confidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 3, matching the interface.
        /// </summary>
        [DispId(3)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscLocatorAlternativesFinder
    {
        /// <summary>
        /// Read-only count under identifier 6. It is only an int; the alternatives themselves are
        /// not reachable through the members declared here.
        /// </summary>
        [DispId(6)]
        int AlternativeCount { get; }

        /// <summary>
        /// Identifier 8 is declared before Threshold's 7. The order does not matter to dispatch;
        /// only the identifiers do. The setter sends an [In] BSTR.
        /// </summary>
        [DispId(8)]
        string LocatorName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A settable int, identifier 7, sent unchecked to the engine.
        /// </summary>
        [DispId(7)]
        int Threshold { get; [param: In] set; }
    }

    public partial class CscLocatorAlternativesFinderClass
    {
        /// <summary>
        /// Forwards AlternativeCount by identifier 6.
        /// </summary>
        [DispId(6)]
        public virtual extern int AlternativeCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Both accessors forward by identifier 8. The setter passes a BSTR copy that the engine
        /// cannot hand back changed.
        /// </summary>
        [DispId(8)]
        public virtual extern string LocatorName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Identifier 7, get and set.
        /// </summary>
        [DispId(7)]
        public virtual extern int Threshold { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscMasterCell
    {
        /// <summary>
        /// Returns nothing. Whatever the engine works out from CellText can only be observed
        /// afterwards through other members of the cell. The text goes as an [In] BSTR.
        /// </summary>
        [DispId(1)]
        void CalcCellType([In, MarshalAs(UnmanagedType.BStr)] string CellText);

        /// <summary>
        /// Settable int, identifier 2.
        /// </summary>
        [DispId(2)]
        int GCID { get; [param: In] set; }

        /// <summary>
        /// Height, Left, Top and Width are settable here, unlike on most geometry types in this
        /// file, so a master cell can be repositioned by assignment.
        /// </summary>
        [DispId(3)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Settable left edge, identifier 4.
        /// </summary>
        [DispId(4)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// MaxNumberOfLines is an int while MinNumberOfLines is a VARIANT. Setting a maximum of 3
        /// sends the int 3 directly, with no boxing.
        /// </summary>
        [DispId(5)]
        int MaxNumberOfLines { get; [param: In] set; }

        /// <summary>
        /// Typed object, so assigning the int 2 boxes it and the runtime sends VT_I4 holding 2,
        /// while assigning the string "2" would send VT_BSTR. The engine alone decides which
        /// variant types it accepts.
        /// </summary>
        [DispId(6)]
        object MinNumberOfLines { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable int, identifier 7.
        /// </summary>
        [DispId(7)]
        int StartLine { get; [param: In] set; }

        /// <summary>
        /// Settable top edge, identifier 8.
        /// </summary>
        [DispId(8)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// A VARIANT, so reading it back may give a different managed type than the one written,
        /// depending on how the engine stores the value.
        /// </summary>
        [DispId(9)]
        object Type { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable width, identifier 10.
        /// </summary>
        [DispId(10)]
        int Width { get; [param: In] set; }
    }

    public partial class CscMasterCellClass
    {
        /// <summary>
        /// The class declares CalcCellType with identifier 1 and a BSTR parameter, exactly as on
        /// the interface.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CalcCellType([In, MarshalAs(UnmanagedType.BStr)] string CellText);

        /// <summary>
        /// Identifier 2, get and set, each with its own runtime-supplied body.
        /// </summary>
        [DispId(2)]
        public virtual extern int GCID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(4)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(5)]
        public virtual extern int MaxNumberOfLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Both accessors use MarshalAs(Struct), so the value is a VARIANT in each direction.
        /// </summary>
        [DispId(6)]
        public virtual extern object MinNumberOfLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(7)]
        public virtual extern int StartLine { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 9. The VARIANT is converted to object on get and built from the boxed value
        /// on set.
        /// </summary>
        [DispId(9)]
        public virtual extern object Type { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(10)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscParagraphDetectionParams
    {
        /// <summary>
        /// A settable double, identifier 1, with no range checked here.
        /// </summary>
        [DispId(1)]
        double HorizontalSpacingSensitivity { get; [param: In] set; }

        /// <summary>
        /// Settable double, identifier 2.
        /// </summary>
        [DispId(2)]
        double IndentationSpacingSensitivity { get; [param: In] set; }

        /// <summary>
        /// Settable double, identifier 3. The three sensitivities are independent members; setting
        /// one does not touch the others' declarations.
        /// </summary>
        [DispId(3)]
        double VerticalSpacingSensitivity { get; [param: In] set; }
    }

    public partial class CscParagraphDetectionParamsClass
    {
        /// <summary>
        /// The class forwards identifiers 1 to 3, each double passed as VT_R8.
        /// </summary>
        [DispId(1)]
        public virtual extern double HorizontalSpacingSensitivity { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern double IndentationSpacingSensitivity { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 3, matching the interface.
        /// </summary>
        [DispId(3)]
        public virtual extern double VerticalSpacingSensitivity { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscResult
    {
        /// <summary>
        /// A method taking an [In] int Index and returning an int class id. It is separate from
        /// get_BestClassId (identifier 5), even though both take one int.
        /// </summary>
        [DispId(1)]
        int BestClassId([In] int Index);

        /// <summary>
        /// Returns a double for the entry at Index, identifier 6.
        /// </summary>
        [DispId(6)]
        double BestConfidence([In] int Index);

        /// <summary>
        /// Takes a suggested class and returns an int, identifier 2. get_Confidence (identifier 8)
        /// takes a class id and returns a double, so the two are not interchangeable.
        /// </summary>
        [DispId(2)]
        int Confidence([In] int SuggestedClass);

        /// <summary>
        /// Read-only count, identifier 3. Read it before calling FinalClassId so the loop stays
        /// within the engine's list.
        /// </summary>
        [DispId(3)]
        int FinalClassCount { get; }

        /// <summary>
        /// Method-style lookup, identifier 4, returning an int class id for Index.
        /// </summary>
        [DispId(4)]
        int FinalClassId([In] int Index);

        /// <summary>
        /// Identifier 5, separate from BestClassId's 1. Both return int.
        /// </summary>
        [DispId(5)]
        int get_BestClassId([In] int Index);

        /// <summary>
        /// Identifier 7, separate from FinalClassId's 4.
        /// </summary>
        [DispId(7)]
        int get_FinalClassId([In] int Index);

        /// <summary>
        /// Returns a double for ClassId. Use it rather than Confidence(int) when a fractional score
        /// is needed, since that one returns int.
        /// </summary>
        [DispId(8)]
        double get_Confidence([In] int ClassId);
    }

    public partial interface ICscUsrStatistic
    {
        /// <summary>
        /// Returns a CscFieldStatistics collection, identifier 8. Each read makes a new call and
        /// may give a new wrapper.
        /// </summary>
        [DispId(8)]
        CscFieldStatistics FieldStatistics { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable int, identifier 7. The value is sent unchecked, so any int, negative included,
        /// reaches the engine.
        /// </summary>
        [DispId(7)]
        int Keystrokes { get; [param: In] set; }

        /// <summary>
        /// Typed int, not System.TimeSpan, even though the file imports System. Readers get a plain
        /// number and must convert any unit themselves.
        /// </summary>
        [DispId(9)]
        int TimeSpan { get; }

        /// <summary>
        /// Returns the interface ICscXFolderFieldStatistics rather than a coclass type.
        /// </summary>
        [DispId(10)]
        ICscXFolderFieldStatistics XFolderFieldStatistics { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscUsrStatisticClass
    {
        /// <summary>
        /// Identifier 8 on the class, matching the interface.
        /// </summary>
        [DispId(8)]
        public virtual extern CscFieldStatistics FieldStatistics { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Get and set both forward to identifier 7.
        /// </summary>
        [DispId(7)]
        public virtual extern int Keystrokes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 9. The property's type is int here too.
        /// </summary>
        [DispId(9)]
        public virtual extern int TimeSpan { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 10, returning the interface.
        /// </summary>
        [DispId(10)]
        public virtual extern ICscXFolderFieldStatistics XFolderFieldStatistics { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscUsrStatistics
    {
        /// <summary>
        /// The only member declared for this collection in this file, identifier 1.
        /// </summary>
        [DispId(1)]
        int Count { get; }
    }

    public partial class CscUsrStatisticsClass
    {
        /// <summary>
        /// Forwards Count to identifier 1.
        /// </summary>
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocAnchorZones
    {
        /// <summary>
        /// Identifier 6. Read it once before looping over the indexer.
        /// </summary>
        [DispId(6)]
        int Count { get; }

        /// <summary>
        /// Default member, identifier 0, returning CscXDocAnchorZone.
        /// </summary>
        [DispId(0)]
        CscXDocAnchorZone this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocAnchorZonesClass
    {
        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0 on the class.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocAnchorZone this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocAnnotation
    {
        /// <summary>
        /// A VARIANT. Assigning a string sends VT_BSTR and assigning null sends an empty variant,
        /// so readers must test the type before casting.
        /// </summary>
        [DispId(1)]
        object Author { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable left edge, identifier 2.
        /// </summary>
        [DispId(2)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Settable int. Nothing here checks it against the document's page count; an out-of-range
        /// value is passed on as-is.
        /// </summary>
        [DispId(3)]
        int PageIndex { get; [param: In] set; }

        /// <summary>
        /// Settable BSTR. The engine receives a copy, and later changes to the managed string do
        /// not reach it.
        /// </summary>
        [DispId(4)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A VARIANT. A boxed DateTime is sent as VT_DATE and comes back as DateTime, while a
        /// string would travel as VT_BSTR, so writer and reader must agree on the type.
        /// </summary>
        [DispId(5)]
        object TimeStamp { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable top edge, identifier 6.
        /// </summary>
        [DispId(6)]
        int Top { get; [param: In] set; }
    }

    public partial class CscXDocAnnotationClass
    {
        /// <summary>
        /// The class forwards Author by identifier 1 with MarshalAs(Struct) on both accessors.
        /// </summary>
        [DispId(1)]
        public virtual extern object Author { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(2)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 3, get and set.
        /// </summary>
        [DispId(3)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(4)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Identifier 5; the same VARIANT rules as on the interface apply.
        /// </summary>
        [DispId(5)]
        public virtual extern object TimeStamp { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(6)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscXDocAnnotations
    {
        /// <summary>
        /// Identifier 5, read on each access.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Returns the coclass CscXDocAnnotation, identifier 6.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocAnnotation ItemByIndex([In] int Index);

        /// <summary>
        /// The default member, identifier 0, so annotations[i] and a late-bound call without a
        /// member name both reach it.
        /// </summary>
        [DispId(0)]
        CscXDocAnnotation this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 7, a third accessor alongside ItemByIndex and the indexer.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocAnnotation get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocAnnotationsClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 6, matching the interface.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocAnnotation ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocAnnotation this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 7, matching the interface.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocAnnotation get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocBarcode
    {
        /// <summary>
        /// All geometry members of a barcode are read-only. A barcode's position is reported, never
        /// set, through this interface.
        /// </summary>
        [DispId(1)]
        int Height { get; }

        /// <summary>
        /// A document-wide index, separate from PageIndex (identifier 4).
        /// </summary>
        [DispId(2)]
        int IndexOnDocument { get; }

        /// <summary>
        /// Left edge, identifier 3.
        /// </summary>
        [DispId(3)]
        int Left { get; }

        /// <summary>
        /// The page the barcode is on, identifier 4.
        /// </summary>
        [DispId(4)]
        int PageIndex { get; }

        /// <summary>
        /// Decoded text as a BSTR; a null BSTR arrives as null.
        /// </summary>
        [DispId(5)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Top edge, identifier 6.
        /// </summary>
        [DispId(6)]
        int Top { get; }

        /// <summary>
        /// Width, identifier 7.
        /// </summary>
        [DispId(7)]
        int Width { get; }
    }

    public partial class CscXDocBarcodeClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 7 from ICscXDocBarcode.
        /// </summary>
        [DispId(1)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int IndexOnDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 5, returning a managed copy of the BSTR.
        /// </summary>
        [DispId(5)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocBarcodes
    {
        /// <summary>
        /// Identifier 5. This collection offers the indexer and get_ItemByIndex, but no
        /// ItemByIndex.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocBarcode this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 6, the method form of the lookup.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocBarcode get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocBarcodesClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXDocBarcode this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocBarcode get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocBlock
    {
        /// <summary>
        /// The block's geometry is read-only, identifiers 1, 3, 6 and 7.
        /// </summary>
        [DispId(1)]
        int Height { get; }

        /// <summary>
        /// Document-wide index, identifier 2.
        /// </summary>
        [DispId(2)]
        int IndexOnDocument { get; }

        [DispId(3)]
        int Left { get; }

        /// <summary>
        /// Page index, identifier 4.
        /// </summary>
        [DispId(4)]
        int PageIndex { get; }

        /// <summary>
        /// Text as a BSTR, identifier 5.
        /// </summary>
        [DispId(5)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        int Top { get; }

        [DispId(7)]
        int Width { get; }

        /// <summary>
        /// Returns the block's words as CscXDocWords. Every hop from block to words to word is its
        /// own call and wrapper.
        /// </summary>
        [DispId(8)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocBlockClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 8 from ICscXDocBlock.
        /// </summary>
        [DispId(1)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int IndexOnDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 8, the interface-pointer return wrapped by the runtime.
        /// </summary>
        [DispId(8)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocBlocks
    {
        /// <summary>
        /// Identifier 5.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocBlock this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 6.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocBlock get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocBlocksClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXDocBlock this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocBlock get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocBox
    {
        /// <summary>
        /// A box's geometry, identifiers 1, 3, 6 and 7, all read-only.
        /// </summary>
        [DispId(1)]
        int Height { get; }

        /// <summary>
        /// Document-wide index, identifier 2.
        /// </summary>
        [DispId(2)]
        int IndexOnDocument { get; }

        [DispId(3)]
        int Left { get; }

        /// <summary>
        /// Read-only int, identifier 4.
        /// </summary>
        [DispId(4)]
        int LongTag { get; }

        /// <summary>
        /// Page index, identifier 5.
        /// </summary>
        [DispId(5)]
        int PageIndex { get; }

        [DispId(6)]
        int Top { get; }

        [DispId(7)]
        int Width { get; }
    }

    public partial class CscXDocBoxClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 7 from ICscXDocBox.
        /// </summary>
        [DispId(1)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int IndexOnDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocBoxes
    {
        /// <summary>
        /// Identifier 6.
        /// </summary>
        [DispId(6)]
        int Count { get; }

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocBox this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 7.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocBox get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocBoxesClass
    {
        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXDocBox this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 7 on the class.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocBox get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocChar
    {
        /// <summary>
        /// A settable double. Nothing here checks the range, so any double, NaN included, is sent
        /// to the engine.
        /// </summary>
        [DispId(12)]
        double Conf { get; [param: In] set; }

        /// <summary>
        /// Settable height, identifier 13. A character's geometry can be rewritten, unlike a
        /// word's.
        /// </summary>
        [DispId(13)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Settable VARIANT_BOOL: true sends -1 and false sends 0.
        /// </summary>
        [DispId(14)]
        bool IsRejected { get; [param: In] set; }

        /// <summary>
        /// Settable left edge, identifier 15.
        /// </summary>
        [DispId(15)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Settable BSTR. The engine receives a copy; nothing here limits the string to one
        /// character.
        /// </summary>
        [DispId(16)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable top edge, identifier 17.
        /// </summary>
        [DispId(17)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Settable width, identifier 18.
        /// </summary>
        [DispId(18)]
        int Width { get; [param: In] set; }
    }

    public partial class CscXDocCharClass
    {
        /// <summary>
        /// The class forwards identifiers 12 to 18, each accessor with its own runtime body.
        /// </summary>
        [DispId(12)]
        public virtual extern double Conf { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(13)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 14, with VARIANT_BOOL marshalling in both directions.
        /// </summary>
        [DispId(14)]
        public virtual extern bool IsRejected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(15)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 16, BSTR in both directions.
        /// </summary>
        [DispId(16)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(17)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(18)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscXDocChars
    {
        /// <summary>
        /// ConfMin is an int, while each ICscXDocChar.Conf is a double. Comparing them mixes types;
        /// C# widens the int to double, so ConfMin 80 compares against Conf as 80.0.
        /// </summary>
        [DispId(21)]
        int ConfMin { get; }

        /// <summary>
        /// Identifier 22.
        /// </summary>
        [DispId(22)]
        int Count { get; }

        /// <summary>
        /// Height of the characters as a group, identifier 23, read-only here, unlike the settable
        /// geometry of a single character.
        /// </summary>
        [DispId(23)]
        int Height { get; }

        /// <summary>
        /// Left edge of the group, identifier 24.
        /// </summary>
        [DispId(24)]
        int Left { get; }

        /// <summary>
        /// Text of the group as one BSTR. Reading it is one call, where collecting each character's
        /// Text would take Count calls.
        /// </summary>
        [DispId(25)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Top edge of the group, identifier 26.
        /// </summary>
        [DispId(26)]
        int Top { get; }

        /// <summary>
        /// Width of the group, identifier 27.
        /// </summary>
        [DispId(27)]
        int Width { get; }

        /// <summary>
        /// Default member, identifier 0, returning one CscXDocChar.
        /// </summary>
        [DispId(0)]
        CscXDocChar this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocCharsClass
    {
        /// <summary>
        /// The class forwards identifiers 21 to 27 and 0, matching ICscXDocChars.
        /// </summary>
        [DispId(21)]
        public virtual extern int ConfMin { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(22)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(23)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(24)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 25, a managed copy of the BSTR on each read.
        /// </summary>
        [DispId(25)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(26)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(27)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXDocChar this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocField
    {
        /// <summary>
        /// The field's alternatives as a CscXDocFieldAlternatives collection, identifier 58.
        /// </summary>
        [DispId(58)]
        CscXDocFieldAlternatives Alternatives { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Characters as a CscXDocChars collection. Fetching it and then each character costs one
        /// call per hop.
        /// </summary>
        [DispId(59)]
        CscXDocChars Chars { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only double here, while ICscXFolderField.Confidence is a settable VARIANT. Code
        /// moving values between the two must box and unbox.
        /// </summary>
        [DispId(60)]
        double Confidence { get; }

        /// <summary>
        /// Settable VARIANT_BOOL, identifier 61.
        /// </summary>
        [DispId(61)]
        bool ExtractionConfident { get; [param: In] set; }

        /// <summary>
        /// Read-only bool on a document field. ICscXDocTableCell and ICscXFolderField declare
        /// ForcedValid as a settable VARIANT instead.
        /// </summary>
        [DispId(90)]
        bool ForcedValid { get; }

        /// <summary>
        /// Read-only BSTR, identifier 91, beside ForcedValid's 90.
        /// </summary>
        [DispId(91)]
        string ForcedValidDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable int, identifier 63. The field's rectangle can be reassigned member by member.
        /// </summary>
        [DispId(63)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Read-only int, identifier 64.
        /// </summary>
        [DispId(64)]
        int Index { get; }

        /// <summary>
        /// Settable enum. It crosses as its underlying integer, so an unnamed value is passed
        /// without error.
        /// </summary>
        [DispId(65)]
        CscXDocKeywordState KeywordState { get; [param: In] set; }

        /// <summary>
        /// Keywords collection, identifier 66.
        /// </summary>
        [DispId(66)]
        CscXDocKeywords Keywords { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable left edge, identifier 67.
        /// </summary>
        [DispId(67)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Settable BSTR, identifier 68.
        /// </summary>
        [DispId(68)]
        string LocatorType { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Read-only BSTR. The name cannot be changed through this interface.
        /// </summary>
        [DispId(69)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The Original... members, identifiers 70 to 77, are settable and independent of Height,
        /// Left, Top and Width. Assigning Height does not by declaration touch OriginalHeight.
        /// </summary>
        [DispId(70)]
        int OriginalHeight { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 71.
        /// </summary>
        [DispId(71)]
        int OriginalLeft { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 72.
        /// </summary>
        [DispId(72)]
        int OriginalPageIndex { get; [param: In] set; }

        /// <summary>
        /// A VARIANT, unlike the BSTR Text. Reading it can give null or a string; test the type
        /// before use.
        /// </summary>
        [DispId(73)]
        object OriginalText { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable int, identifier 74.
        /// </summary>
        [DispId(74)]
        int OriginalTop { get; [param: In] set; }

        /// <summary>
        /// A VARIANT where Valid is a bool. A boxed true sends VT_BOOL, while an int 1 would send
        /// VT_I4, so write the type the engine expects.
        /// </summary>
        [DispId(75)]
        object OriginalValid { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT paired with the read-only bool Verified; same caution as OriginalValid.
        /// </summary>
        [DispId(76)]
        object OriginalVerified { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable int, identifier 77.
        /// </summary>
        [DispId(77)]
        int OriginalWidth { get; [param: In] set; }

        /// <summary>
        /// Settable page index, identifier 78, passed unchecked.
        /// </summary>
        [DispId(78)]
        int PageIndex { get; [param: In] set; }

        /// <summary>
        /// Read-only VARIANT_BOOL, identifier 92.
        /// </summary>
        [DispId(92)]
        bool ShowInCorrection { get; }

        /// <summary>
        /// Subfields as CscXDocSubFields, identifier 79.
        /// </summary>
        [DispId(79)]
        CscXDocSubFields SubFields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable VARIANT_BOOL, identifier 80.
        /// </summary>
        [DispId(80)]
        bool SuppressTraining { get; [param: In] set; }

        /// <summary>
        /// The field's table as CscXDocTable. A field without one may give null; test before
        /// reading Rows or Columns.
        /// </summary>
        [DispId(81)]
        CscXDocTable Table { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable BSTR, identifier 82.
        /// </summary>
        [DispId(82)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable top edge, identifier 83.
        /// </summary>
        [DispId(83)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Settable bool, identifier 85.
        /// </summary>
        [DispId(85)]
        bool TrainingNeeded { get; [param: In] set; }

        /// <summary>
        /// Settable here, while Verified (identifier 87) is read-only, so code can mark a field
        /// valid but not verified through this interface.
        /// </summary>
        [DispId(86)]
        bool Valid { get; [param: In] set; }

        /// <summary>
        /// Read-only VARIANT_BOOL, identifier 87.
        /// </summary>
        [DispId(87)]
        bool Verified { get; }

        /// <summary>
        /// Settable width, identifier 88.
        /// </summary>
        [DispId(88)]
        int Width { get; [param: In] set; }

        /// <summary>
        /// Words as CscXDocWords, identifier 89.
        /// </summary>
        [DispId(89)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocFieldClass
    {
        /// <summary>
        /// The class repeats the interface's identifiers 58 to 92 member by member. A change to one
        /// number must be made in both places.
        /// </summary>
        [DispId(58)]
        public virtual extern CscXDocFieldAlternatives Alternatives { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(59)]
        public virtual extern CscXDocChars Chars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 60, a double returned by value.
        /// </summary>
        [DispId(60)]
        public virtual extern double Confidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(61)]
        public virtual extern bool ExtractionConfident { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 90, read-only as on the interface.
        /// </summary>
        [DispId(90)]
        public virtual extern bool ForcedValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(91)]
        public virtual extern string ForcedValidDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(63)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(64)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 65, get and set with the enum passed as an integer.
        /// </summary>
        [DispId(65)]
        public virtual extern CscXDocKeywordState KeywordState { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(66)]
        public virtual extern CscXDocKeywords Keywords { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(67)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(68)]
        public virtual extern string LocatorType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(69)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(70)]
        public virtual extern int OriginalHeight { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(71)]
        public virtual extern int OriginalLeft { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(72)]
        public virtual extern int OriginalPageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 73; both accessors carry MarshalAs(Struct), so the value is a VARIANT each
        /// way.
        /// </summary>
        [DispId(73)]
        public virtual extern object OriginalText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(74)]
        public virtual extern int OriginalTop { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 75, VARIANT both ways.
        /// </summary>
        [DispId(75)]
        public virtual extern object OriginalValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(76)]
        public virtual extern object OriginalVerified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(77)]
        public virtual extern int OriginalWidth { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(78)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(92)]
        public virtual extern bool ShowInCorrection { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(79)]
        public virtual extern CscXDocSubFields SubFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(80)]
        public virtual extern bool SuppressTraining { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 81, returning a wrapped interface pointer or null.
        /// </summary>
        [DispId(81)]
        public virtual extern CscXDocTable Table { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(82)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(83)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(85)]
        public virtual extern bool TrainingNeeded { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 86, settable.
        /// </summary>
        [DispId(86)]
        public virtual extern bool Valid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 87, read-only.
        /// </summary>
        [DispId(87)]
        public virtual extern bool Verified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(88)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(89)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocFieldAlternative
    {
        /// <summary>
        /// Read-only BSTR, identifier 1.
        /// </summary>
        [DispId(1)]
        string BarcodeSource { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable double here, while ICscXDocField.Confidence is read-only, so an alternative's
        /// score can be overwritten but the field's cannot.
        /// </summary>
        [DispId(2)]
        double Confidence { get; [param: In] set; }

        /// <summary>
        /// Settable height, identifier 3.
        /// </summary>
        [DispId(3)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Read-only int, identifier 4, paired with KBName.
        /// </summary>
        [DispId(4)]
        int KBDocumentIndex { get; }

        /// <summary>
        /// Read-only BSTR, identifier 5.
        /// </summary>
        [DispId(5)]
        string KBName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable left edge, identifier 6.
        /// </summary>
        [DispId(6)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Settable page index, identifier 7.
        /// </summary>
        [DispId(7)]
        int PageIndex { get; [param: In] set; }

        /// <summary>
        /// A method taking an int and returning one CscXDocFieldStateLog.
        /// ICscXDocSubField.StateLogs is instead a property returning the whole collection.
        /// </summary>
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocFieldStateLog StateLogs([In] int Index);

        /// <summary>
        /// Read-only BSTR, identifier 9.
        /// </summary>
        [DispId(9)]
        string StringTag { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Subfields of this alternative, identifier 10.
        /// </summary>
        [DispId(10)]
        CscXDocSubFields SubFields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Table of this alternative, identifier 11, possibly null.
        /// </summary>
        [DispId(11)]
        CscXDocTable Table { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only BSTR here, unlike the settable Text on ICscXDocField.
        /// </summary>
        [DispId(12)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable top edge, identifier 13.
        /// </summary>
        [DispId(13)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Read-only BSTR, identifier 14.
        /// </summary>
        [DispId(14)]
        string TrainingFileName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable width, identifier 15.
        /// </summary>
        [DispId(15)]
        int Width { get; [param: In] set; }
    }

    public partial class CscXDocFieldAlternativeClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 15 from ICscXDocFieldAlternative.
        /// </summary>
        [DispId(1)]
        public virtual extern string BarcodeSource { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern double Confidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(4)]
        public virtual extern int KBDocumentIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern string KBName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(7)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// StateLogs is a method here, so its MethodImpl sits beside DispId(8) rather than on an
        /// accessor.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocFieldStateLog StateLogs([In] int Index);

        [DispId(9)]
        public virtual extern string StringTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(10)]
        public virtual extern CscXDocSubFields SubFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(11)]
        public virtual extern CscXDocTable Table { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(12)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(13)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(14)]
        public virtual extern string TrainingFileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(15)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscXDocFieldAlternatives
    {
        /// <summary>
        /// Identifier 6.
        /// </summary>
        [DispId(6)]
        int Count { get; }

        /// <summary>
        /// Identifier 7, returning the coclass type.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocFieldAlternative ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocFieldAlternative this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 9, a third lookup separate from 7 and 0.
        /// </summary>
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocFieldAlternative get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocFieldAlternativesClass
    {
        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 7 on the class.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocFieldAlternative ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocFieldAlternative this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 9 on the class.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocFieldAlternative get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocFieldStateLog
    {
        /// <summary>
        /// A read-only VARIANT. The info may arrive as a string, as null, or as another type, so
        /// convert with care.
        /// </summary>
        [DispId(1)]
        object InfoText { [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial class CscXDocFieldStateLogClass
    {
        /// <summary>
        /// Identifier 1, VARIANT on get.
        /// </summary>
        [DispId(1)]
        public virtual extern object InfoText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial interface ICscXDocFieldStateLogs
    {
        /// <summary>
        /// Identifier 1.
        /// </summary>
        [DispId(1)]
        int Count { get; }

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocFieldStateLog this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocFieldStateLogsClass
    {
        /// <summary>
        /// Identifier 1 on the class.
        /// </summary>
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXDocFieldStateLog this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocFieldTrackedProperties
    {
        /// <summary>
        /// Identifier 1.
        /// </summary>
        [DispId(1)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocTrackedProperty.
        /// </summary>
        [DispId(0)]
        CscXDocTrackedProperty this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocFieldTrackedPropertiesClass
    {
        /// <summary>
        /// Identifier 1 on the class.
        /// </summary>
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXDocTrackedProperty this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocFields
    {
        /// <summary>
        /// Identifier 11.
        /// </summary>
        [DispId(11)]
        int Count { get; }

        /// <summary>
        /// Tracked properties of the field set, identifier 12.
        /// </summary>
        [DispId(12)]
        CscXDocFieldTrackedProperties TrackedProperties { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The key is marshalled as a VARIANT, so fields["Total"] sends VT_BSTR and fields[3] sends
        /// VT_I4. Both compile; which kinds the engine accepts is up to it.
        /// </summary>
        [DispId(0)]
        CscXDocField this[[In, MarshalAs(UnmanagedType.Struct)] object Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// A strictly int lookup, identifier 14, for callers that want no VARIANT conversion.
        /// </summary>
        [DispId(14)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocField get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocFieldsClass
    {
        /// <summary>
        /// Identifier 11 on the class.
        /// </summary>
        [DispId(11)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(12)]
        public virtual extern CscXDocFieldTrackedProperties TrackedProperties { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 0 with an object key; the same VARIANT rules as on the interface apply.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocField this[[In, MarshalAs(UnmanagedType.Struct)] object Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 14 on the class.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocField get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocImages
    {
        /// <summary>
        /// Identifier 4.
        /// </summary>
        [DispId(4)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocImage.
        /// </summary>
        [DispId(0)]
        CscXDocImage this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocImagesClass
    {
        /// <summary>
        /// Identifier 4 on the class.
        /// </summary>
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXDocImage this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocInfo
    {
        /// <summary>
        /// Statistics as a CscUsrStatistic, identifier 69.
        /// </summary>
        [DispId(69)]
        CscUsrStatistic ActiveSessionStatistics { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The interface ICscResult, identifier 70. It may be null when there is no result, so test
        /// it.
        /// </summary>
        [DispId(70)]
        ICscResult ClassificationResult { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only int, identifier 71.
        /// </summary>
        [DispId(71)]
        int CorrectionFieldsCount { get; }

        /// <summary>
        /// A property named like its own type. C# resolves a bare CscXDocument inside member access
        /// by context, so docInfo.CscXDocument reads this member. It is a separate member from
        /// XDocument (identifier 95).
        /// </summary>
        [DispId(98)]
        CscXDocument CscXDocument { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable VARIANT_BOOL, identifier 72.
        /// </summary>
        [DispId(72)]
        bool DeleteClassOnLoad { get; [param: In] set; }

        /// <summary>
        /// Settable VARIANT_BOOL, identifier 73.
        /// </summary>
        [DispId(73)]
        bool DeleteFieldsOnLoad { get; [param: In] set; }

        /// <summary>
        /// Takes and returns nothing, so success can only be judged from an exception raised by the
        /// call.
        /// </summary>
        [DispId(99)]
        void DeleteOllInfo();

        /// <summary>
        /// Settable BSTR, identifier 74. It is spelt differently from ICscXFolder.Displayname, so
        /// the two cannot be bound by one shared name in C# code.
        /// </summary>
        [DispId(74)]
        string DisplayName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Review state as CscDocumentReview, identifier 75.
        /// </summary>
        [DispId(75)]
        CscDocumentReview DocumentReview { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only int, identifier 100.
        /// </summary>
        [DispId(100)]
        int ExternalID { get; }

        /// <summary>
        /// Read-only BSTR here, while ICscXDocument.ExtractionClass is settable.
        /// </summary>
        [DispId(76)]
        string ExtractionClass { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only BSTR here; ICscXDocument.FileName has a setter.
        /// </summary>
        [DispId(77)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only VARIANT_BOOL, identifier 78.
        /// </summary>
        [DispId(78)]
        bool ForceClassificationOnlineLearning { get; }

        /// <summary>
        /// Read-only BSTR, identifier 79.
        /// </summary>
        [DispId(79)]
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only int, identifier 80, distinct from IndexInFolder (identifier 82).
        /// </summary>
        [DispId(80)]
        int GlobalIndex { get; }

        /// <summary>
        /// One BSTR per page index. It is separate from get_ImageFilename (identifier 97), though
        /// both take an int Page.
        /// </summary>
        [DispId(81)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ImageFilename([In] int Page);

        /// <summary>
        /// Position inside the parent folder, identifier 82.
        /// </summary>
        [DispId(82)]
        int IndexInFolder { get; }

        /// <summary>
        /// Returns CscXDocInfoInitMode, the same enum ICscXFolder.InitMode returns. It crosses as
        /// an integer.
        /// </summary>
        [DispId(83)]
        CscXDocInfoInitMode InitMode { get; }

        /// <summary>
        /// Read-only bool, identifier 84.
        /// </summary>
        [DispId(84)]
        bool IsClassificationUnconfident { get; }

        /// <summary>
        /// Read-only bool. Test it before members that depend on a loaded document; each read is a
        /// fresh call.
        /// </summary>
        [DispId(85)]
        bool IsDocumentLoaded { get; }

        /// <summary>
        /// Read-only bool, identifier 86, separate from PageStructureEdited (identifier 101).
        /// </summary>
        [DispId(86)]
        bool IsPageStructureReadOnly { get; }

        /// <summary>
        /// Settable int, identifier 87, unlike the read-only LongTag on pages and boxes.
        /// </summary>
        [DispId(87)]
        int LongTag { get; [param: In] set; }

        /// <summary>
        /// Read-only bool, identifier 88.
        /// </summary>
        [DispId(88)]
        bool Modified { get; }

        /// <summary>
        /// Settable int, identifier 89, sent unchecked.
        /// </summary>
        [DispId(89)]
        int NextValidationInstance { get; [param: In] set; }

        /// <summary>
        /// A read-only VARIANT. It may be null or a string; test before use.
        /// </summary>
        [DispId(90)]
        object OrgClassificationClass { [return: MarshalAs(UnmanagedType.Struct)] get; }

        /// <summary>
        /// Read-only int. Callers of ImageFilename or PageGUID take their page indices from it.
        /// </summary>
        [DispId(91)]
        int PageCount { get; }

        /// <summary>
        /// Identifier 53, far below its neighbours; only the number matters for dispatch. It
        /// returns one BSTR per page index.
        /// </summary>
        [DispId(53)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string PageGUID([In] int PageIndex);

        /// <summary>
        /// Read-only bool, identifier 101.
        /// </summary>
        [DispId(101)]
        bool PageStructureEdited { get; }

        /// <summary>
        /// The containing folder as CscXFolder, identifier 92.
        /// </summary>
        [DispId(92)]
        CscXFolder ParentFolder { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Two [In] BSTR arguments, old name first and new name second. Swapping them sends the
        /// names the wrong way round with no compile error.
        /// </summary>
        [DispId(102)]
        void RenameOllInfoFile([In, MarshalAs(UnmanagedType.BStr)] string OllInfoFilenameOld, [In, MarshalAs(UnmanagedType.BStr)] string OllInfoFilenameNew);

        /// <summary>
        /// Read-only bool, identifier 93.
        /// </summary>
        [DispId(93)]
        bool Valid { get; }

        /// <summary>
        /// Takes an instance index and returns a VARIANT_BOOL, identifier 31. It is distinct from
        /// the parameterless Valid.
        /// </summary>
        [DispId(31)]
        bool ValidForInstance([In] int InstanceIndex);

        /// <summary>
        /// Read-only bool, identifier 94.
        /// </summary>
        [DispId(94)]
        bool Verified { get; }

        /// <summary>
        /// A separate member from CscXDocument (identifier 98), though both return CscXDocument.
        /// </summary>
        [DispId(95)]
        CscXDocument XDocument { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Key/value store as the interface ICscXValues, identifier 96.
        /// </summary>
        [DispId(96)]
        ICscXValues XValues { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 97, the method form beside ImageFilename (81).
        /// </summary>
        [DispId(97)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ImageFilename([In] int Page);
    }

    public partial class CscXDocInfoClass
    {
        /// <summary>
        /// The class repeats ICscXDocInfo's identifiers member by member.
        /// </summary>
        [DispId(69)]
        public virtual extern CscUsrStatistic ActiveSessionStatistics { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(70)]
        public virtual extern ICscResult ClassificationResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(71)]
        public virtual extern int CorrectionFieldsCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(98)]
        public virtual extern CscXDocument CscXDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(72)]
        public virtual extern bool DeleteClassOnLoad { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(73)]
        public virtual extern bool DeleteFieldsOnLoad { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 99, a void call forwarded with no arguments.
        /// </summary>
        [DispId(99), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void DeleteOllInfo();

        [DispId(74)]
        public virtual extern string DisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(75)]
        public virtual extern CscDocumentReview DocumentReview { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(100)]
        public virtual extern int ExternalID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(76)]
        public virtual extern string ExtractionClass { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(77)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(78)]
        public virtual extern bool ForceClassificationOnlineLearning { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(79)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(80)]
        public virtual extern int GlobalIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 81; MethodImpl sits beside DispId because this is a method.
        /// </summary>
        [DispId(81), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ImageFilename([In] int Page);

        [DispId(82)]
        public virtual extern int IndexInFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(83)]
        public virtual extern CscXDocInfoInitMode InitMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(84)]
        public virtual extern bool IsClassificationUnconfident { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(85)]
        public virtual extern bool IsDocumentLoaded { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(86)]
        public virtual extern bool IsPageStructureReadOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(87)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(88)]
        public virtual extern bool Modified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(89)]
        public virtual extern int NextValidationInstance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(90)]
        public virtual extern object OrgClassificationClass { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(91)]
        public virtual extern int PageCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 53, matching the interface.
        /// </summary>
        [DispId(53), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string PageGUID([In] int PageIndex);

        [DispId(101)]
        public virtual extern bool PageStructureEdited { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(92)]
        public virtual extern CscXFolder ParentFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 102, both strings sent as [In] BSTR.
        /// </summary>
        [DispId(102), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void RenameOllInfoFile([In, MarshalAs(UnmanagedType.BStr)] string OllInfoFilenameOld, [In, MarshalAs(UnmanagedType.BStr)] string OllInfoFilenameNew);

        [DispId(93)]
        public virtual extern bool Valid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 31, returning a VARIANT_BOOL converted to bool.
        /// </summary>
        [DispId(31), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ValidForInstance([In] int InstanceIndex);

        [DispId(94)]
        public virtual extern bool Verified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(95)]
        public virtual extern CscXDocument XDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(96)]
        public virtual extern ICscXValues XValues { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 97, matching the interface.
        /// </summary>
        [DispId(97), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ImageFilename([In] int Page);
    }

    public partial interface ICscXDocInfos
    {
        /// <summary>
        /// Identifier 12.
        /// </summary>
        [DispId(12)]
        int Count { get; }

        /// <summary>
        /// Identifier 13.
        /// </summary>
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocInfo ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocInfo this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 15.
        /// </summary>
        [DispId(15)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocInfo get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocInfosClass
    {
        /// <summary>
        /// Identifier 12 on the class.
        /// </summary>
        [DispId(12)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 13 on the class.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocInfo ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocInfo this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 15 on the class.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocInfo get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocKeyword
    {
        /// <summary>
        /// A settable VARIANT. A boxed int sends VT_I4 and a string sends VT_BSTR, so writers and
        /// readers must agree on which they use.
        /// </summary>
        [DispId(1)]
        object WordId { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }
    }

    public partial class CscXDocKeywordClass
    {
        /// <summary>
        /// Identifier 1, VARIANT each way.
        /// </summary>
        [DispId(1)]
        public virtual extern object WordId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
    }

    public partial interface ICscXDocKeywords
    {
        /// <summary>
        /// Identifier 5.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocKeyword.
        /// </summary>
        [DispId(0)]
        CscXDocKeyword this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocKeywordsClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0 on the class.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocKeyword this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocLines
    {
        /// <summary>
        /// Identifier 5.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocLine.
        /// </summary>
        [DispId(0)]
        CscXDocLine this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocLinesClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0 on the class.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocLine this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocMention
    {
        /// <summary>
        /// Read-only BSTR, identifier 1.
        /// </summary>
        [DispId(1)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The words of this mention, identifier 2.
        /// </summary>
        [DispId(2)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocMentionClass
    {
        /// <summary>
        /// The class repeats identifiers 1 and 2.
        /// </summary>
        [DispId(1)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocMentions
    {
        /// <summary>
        /// Identifier 5.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocMention.
        /// </summary>
        [DispId(0)]
        CscXDocMention this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocMentionsClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0 on the class.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocMention this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocNamedEntities
    {
        /// <summary>
        /// Identifier 5.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocNamedEntity.
        /// </summary>
        [DispId(0)]
        CscXDocNamedEntity this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocNamedEntitiesClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0 on the class.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocNamedEntity this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocNamedEntity
    {
        /// <summary>
        /// Mentions of this entity. Reaching a word from a document goes Nlp, NamedEntities,
        /// entity, Mentions, mention, Words, word, with one call and one wrapper per step.
        /// </summary>
        [DispId(1)]
        CscXDocMentions Mentions { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only BSTR, identifier 2.
        /// </summary>
        [DispId(2)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscXDocNamedEntityClass
    {
        /// <summary>
        /// The class repeats identifiers 1 and 2.
        /// </summary>
        [DispId(1)]
        public virtual extern CscXDocMentions Mentions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscXDocNlp
    {
        /// <summary>
        /// The only member declared on ICscXDocNlp in this file, identifier 1.
        /// </summary>
        [DispId(1)]
        CscXDocNamedEntities NamedEntities { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocNlpClass
    {
        /// <summary>
        /// Identifier 1 on the class.
        /// </summary>
        [DispId(1)]
        public virtual extern CscXDocNamedEntities NamedEntities { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocPage
    {
        /// <summary>
        /// Page-level barcodes, identifier 33. ICscXDocRepresentation has its own Barcodes under
        /// identifier 25.
        /// </summary>
        [DispId(33)]
        CscXDocBarcodes Barcodes { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Page-level blocks, identifier 34.
        /// </summary>
        [DispId(34)]
        CscXDocBlocks Blocks { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Page-level boxes, identifier 35.
        /// </summary>
        [DispId(35)]
        CscXDocBoxes Boxes { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The interface ICscResult, identifier 36, possibly null.
        /// </summary>
        [DispId(36)]
        ICscResult ClassificationResult { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only BSTR, identifier 37.
        /// </summary>
        [DispId(37)]
        string ID { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Four [In] arguments: a file name and separator characters as BSTRs, then two
        /// VARIANT_BOOL flags. The two bools are adjacent, so named arguments guard against
        /// swapping them.
        /// </summary>
        [DispId(38)]
        void ImportIndiciusXml([In, MarshalAs(UnmanagedType.BStr)] string XMLFileName, [In, MarshalAs(UnmanagedType.BStr)] string SepChars, [In] bool ClassFound, [In] bool ExtractionFound);

        /// <summary>
        /// Read-only int, identifier 39.
        /// </summary>
        [DispId(39)]
        int IndexOnDocument { get; }

        /// <summary>
        /// Read-only bool, identifier 40.
        /// </summary>
        [DispId(40)]
        bool OCRPerformed { get; }

        /// <summary>
        /// A read-only VARIANT, not a bool, so compare it only after checking its runtime type.
        /// </summary>
        [DispId(41)]
        object RightToLeft { [return: MarshalAs(UnmanagedType.Struct)] get; }

        /// <summary>
        /// Page text as one BSTR.
        /// </summary>
        [DispId(42)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Text lines of the page, identifier 43.
        /// </summary>
        [DispId(43)]
        CscXDocTextLines TextLines { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only bool, identifier 44.
        /// </summary>
        [DispId(44)]
        bool Valid { get; }

        /// <summary>
        /// Identifier 46, above Words' 45 although declared first. Order is irrelevant to dispatch.
        /// </summary>
        [DispId(46)]
        int Width { get; }

        /// <summary>
        /// Words of the page, identifier 45.
        /// </summary>
        [DispId(45)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only int, identifier 47.
        /// </summary>
        [DispId(47)]
        int XRes { get; }

        /// <summary>
        /// Read-only int, identifier 48.
        /// </summary>
        [DispId(48)]
        int YRes { get; }
    }

    public partial class CscXDocPageClass
    {
        /// <summary>
        /// The class repeats ICscXDocPage's identifiers 33 to 48.
        /// </summary>
        [DispId(33)]
        public virtual extern CscXDocBarcodes Barcodes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(34)]
        public virtual extern CscXDocBlocks Blocks { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(35)]
        public virtual extern CscXDocBoxes Boxes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(36)]
        public virtual extern ICscResult ClassificationResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(37)]
        public virtual extern string ID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 38; both strings go as BSTRs and both bools as VARIANT_BOOL.
        /// </summary>
        [DispId(38), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ImportIndiciusXml([In, MarshalAs(UnmanagedType.BStr)] string XMLFileName, [In, MarshalAs(UnmanagedType.BStr)] string SepChars, [In] bool ClassFound, [In] bool ExtractionFound);

        [DispId(39)]
        public virtual extern int IndexOnDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(40)]
        public virtual extern bool OCRPerformed { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 41, a VARIANT on get.
        /// </summary>
        [DispId(41)]
        public virtual extern object RightToLeft { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(42)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(43)]
        public virtual extern CscXDocTextLines TextLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(44)]
        public virtual extern bool Valid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(46)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(45)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(47)]
        public virtual extern int XRes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(48)]
        public virtual extern int YRes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocPages : System.Collections.IEnumerable
    {
        /// <summary>
        /// Identifier 5. Because ICscXDocPages derives from IEnumerable, foreach also works, and it
        /// does not read Count.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Identifier 7.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocPage ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocPage this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 9.
        /// </summary>
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocPage get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocPagesClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier -4 is DISPID_NEWENUM. The runtime adapts the engine's enumerator into an
        /// IEnumerator, so foreach over the pages works, yielding each page as object.
        /// </summary>
        [DispId(-4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// Identifier 7 on the class.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocPage ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocPage this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 9 on the class.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocPage get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocPropertyChange
    {
        /// <summary>
        /// Read-only BSTR, identifier 1.
        /// </summary>
        [DispId(1)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only BSTR, identifier 2. The change set carries its own Scope under identifier 3.
        /// </summary>
        [DispId(2)]
        string Scope { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The value as a BSTR, so numbers arrive as text and need parsing.
        /// </summary>
        [DispId(3)]
        string Value { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscXDocPropertyChangeClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 3.
        /// </summary>
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern string Scope { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        public virtual extern string Value { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscXDocPropertyChanges
    {
        /// <summary>
        /// Read-only BSTR. The name Class is a C# keyword only in lower case, so this compiles as
        /// is.
        /// </summary>
        [DispId(1)]
        string Class { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 2.
        /// </summary>
        [DispId(2)]
        int Count { get; }

        /// <summary>
        /// Read-only BSTR, identifier 3.
        /// </summary>
        [DispId(3)]
        string Scope { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// An enum read as its underlying integer.
        /// </summary>
        [DispId(4)]
        CscXDocPropertyChangesSource Source { get; }
    }

    public partial class CscXDocPropertyChangesClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 4.
        /// </summary>
        [DispId(1)]
        public virtual extern string Class { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern string Scope { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        public virtual extern CscXDocPropertyChangesSource Source { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocRepresentation
    {
        /// <summary>
        /// Representation-level barcodes, identifier 25, separate from ICscXDocPage.Barcodes (33).
        /// </summary>
        [DispId(25)]
        CscXDocBarcodes Barcodes { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Blocks of this representation, identifier 26.
        /// </summary>
        [DispId(26)]
        CscXDocBlocks Blocks { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Boxes of this representation, identifier 27.
        /// </summary>
        [DispId(27)]
        CscXDocBoxes Boxes { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only BSTR, identifier 28.
        /// </summary>
        [DispId(28)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Pages of this representation, identifier 29.
        /// </summary>
        [DispId(29)]
        CscXDocPages Pages { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Text lines, identifier 30.
        /// </summary>
        [DispId(30)]
        CscXDocTextLines TextLines { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Words, identifier 31.
        /// </summary>
        [DispId(31)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocRepresentationClass
    {
        /// <summary>
        /// The class repeats identifiers 25 to 31.
        /// </summary>
        [DispId(25)]
        public virtual extern CscXDocBarcodes Barcodes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(26)]
        public virtual extern CscXDocBlocks Blocks { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(27)]
        public virtual extern CscXDocBoxes Boxes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(28)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(29)]
        public virtual extern CscXDocPages Pages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(30)]
        public virtual extern CscXDocTextLines TextLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(31)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocRepresentations
    {
        /// <summary>
        /// Identifier 6.
        /// </summary>
        [DispId(6)]
        int Count { get; }

        /// <summary>
        /// A direct route to one representation, identifier 7, without an index. It may be null;
        /// test before use.
        /// </summary>
        [DispId(7)]
        CscXDocRepresentation Default { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 8.
        /// </summary>
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocRepresentation ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocRepresentation this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 10.
        /// </summary>
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocRepresentation get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocRepresentationsClass
    {
        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 7 on the class.
        /// </summary>
        [DispId(7)]
        public virtual extern CscXDocRepresentation Default { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 8 on the class.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocRepresentation ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocRepresentation this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 10 on the class.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocRepresentation get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocSequence
    {
        /// <summary>
        /// Takes a page sequence and two ints, all [In]. The ints are adjacent, so named arguments
        /// make their order explicit.
        /// </summary>
        [DispId(1)]
        void MergeDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocPageSequence Xpagesequence, [In] int Index, [In] int Index2);
    }

    public partial class CscXDocSequenceClass
    {
        /// <summary>
        /// Identifier 1, forwarded with the interface pointer and both ints.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void MergeDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocPageSequence Xpagesequence, [In] int Index, [In] int Index2);
    }

    public partial interface ICscXDocSequences
    {
        /// <summary>
        /// Returns the sequence the call adds. Keep the returned reference instead of looking the
        /// sequence up again.
        /// </summary>
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocSequence Add([In, MarshalAs(UnmanagedType.Interface)] CscXDocPageSequence Xpagesequence, [In] int Index, [In] int Index2);

        /// <summary>
        /// Identifier 2. This collection declares no Count, so callers need the index range from
        /// elsewhere.
        /// </summary>
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocSequence ItemByIndex([In] int Index);
    }

    public partial class CscXDocSequencesClass
    {
        /// <summary>
        /// Identifier 1 on the class.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocSequence Add([In, MarshalAs(UnmanagedType.Interface)] CscXDocPageSequence Xpagesequence, [In] int Index, [In] int Index2);

        /// <summary>
        /// Identifier 2 on the class.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocSequence ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocSubField
    {
        /// <summary>
        /// Characters of the subfield, identifier 32.
        /// </summary>
        [DispId(32)]
        CscXDocChars Chars { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// A settable double, separate from the read-only IndividualConfidence (identifier 35).
        /// </summary>
        [DispId(33)]
        double Confidence { get; [param: In] set; }

        /// <summary>
        /// Settable height, identifier 34.
        /// </summary>
        [DispId(34)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Read-only double. It has no setter, unlike Confidence.
        /// </summary>
        [DispId(35)]
        double IndividualConfidence { get; }

        /// <summary>
        /// Read-only bool, identifier 36.
        /// </summary>
        [DispId(36)]
        bool IsPlaceHolder { get; }

        /// <summary>
        /// Settable enum, passed as its underlying integer.
        /// </summary>
        [DispId(37)]
        CscXDocKeywordState KeywordState { get; [param: In] set; }

        /// <summary>
        /// Keywords of the subfield, identifier 38.
        /// </summary>
        [DispId(38)]
        CscXDocKeywords Keywords { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable left edge, identifier 39.
        /// </summary>
        [DispId(39)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// A VARIANT. Assigning an int boxes it as VT_I4, and a double as VT_R8; the engine decides
        /// which it takes.
        /// </summary>
        [DispId(40)]
        object MaxGapLeft { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT, with the same rules as MaxGapLeft.
        /// </summary>
        [DispId(41)]
        object MaxGapRight { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Read-only BSTR, identifier 42.
        /// </summary>
        [DispId(42)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable page index, identifier 43.
        /// </summary>
        [DispId(43)]
        int PageIndex { get; [param: In] set; }

        /// <summary>
        /// Returns the whole CscXDocFieldStateLogs collection, whereas
        /// ICscXDocFieldAlternative.StateLogs(int) returns one entry.
        /// </summary>
        [DispId(44)]
        CscXDocFieldStateLogs StateLogs { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only BSTR, identifier 45.
        /// </summary>
        [DispId(45)]
        string StringTag { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable bool, identifier 46.
        /// </summary>
        [DispId(46)]
        bool SuppressTraining { get; [param: In] set; }

        /// <summary>
        /// Settable BSTR, identifier 47.
        /// </summary>
        [DispId(47)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable top edge, identifier 48.
        /// </summary>
        [DispId(48)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Settable width, identifier 49.
        /// </summary>
        [DispId(49)]
        int Width { get; [param: In] set; }

        /// <summary>
        /// Words of the subfield, identifier 50.
        /// </summary>
        [DispId(50)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocSubFieldClass
    {
        /// <summary>
        /// The class repeats identifiers 32 to 50.
        /// </summary>
        [DispId(32)]
        public virtual extern CscXDocChars Chars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(33)]
        public virtual extern double Confidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(34)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(35)]
        public virtual extern double IndividualConfidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(36)]
        public virtual extern bool IsPlaceHolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(37)]
        public virtual extern CscXDocKeywordState KeywordState { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(38)]
        public virtual extern CscXDocKeywords Keywords { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(39)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 40, VARIANT each way.
        /// </summary>
        [DispId(40)]
        public virtual extern object MaxGapLeft { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(41)]
        public virtual extern object MaxGapRight { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(42)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(43)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 44, returning the collection.
        /// </summary>
        [DispId(44)]
        public virtual extern CscXDocFieldStateLogs StateLogs { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(45)]
        public virtual extern string StringTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(46)]
        public virtual extern bool SuppressTraining { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(47)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(48)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(49)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(50)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocSubFields
    {
        /// <summary>
        /// Identifier 8.
        /// </summary>
        [DispId(8)]
        int Count { get; }

        /// <summary>
        /// Returns a VARIANT_BOOL for Name. Calling it before ItemByName lets code avoid a lookup
        /// of a name that is absent.
        /// </summary>
        [DispId(6)]
        bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Identifier 9.
        /// </summary>
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocSubField ItemByIndex([In] int Index);

        /// <summary>
        /// Name lookup, identifier 3. Pair it with Exists, because what this call does for an
        /// unknown name is up to the engine.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocSubField ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Default member, int key only.
        /// </summary>
        [DispId(0)]
        CscXDocSubField this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 11.
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocSubField get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocSubFieldsClass
    {
        /// <summary>
        /// Identifier 8 on the class.
        /// </summary>
        [DispId(8)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Identifier 9 on the class.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocSubField ItemByIndex([In] int Index);

        /// <summary>
        /// Identifier 3 on the class.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocSubField ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscXDocSubField this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 11 on the class.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocSubField get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocTable
    {
        /// <summary>
        /// Columns of the table, identifier 25.
        /// </summary>
        [DispId(25)]
        CscXDocTableColumns Columns { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only BSTR, identifier 26.
        /// </summary>
        [DispId(26)]
        string DebugInfo { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only int. With StartPage it gives the page range a caller iterates when reading
        /// per-page geometry.
        /// </summary>
        [DispId(27)]
        int EndPage { get; }

        /// <summary>
        /// Read-only BSTR, identifier 28.
        /// </summary>
        [DispId(28)]
        string ExtractionInfo { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The line-item template, identifier 29.
        /// </summary>
        [DispId(29)]
        CscXDocTableLineItemTemplate LineItemTemplate { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Rows of the table, identifier 30.
        /// </summary>
        [DispId(30)]
        CscXDocTableRows Rows { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only int, identifier 31.
        /// </summary>
        [DispId(31)]
        int StartPage { get; }

        /// <summary>
        /// A per-page method rather than a property, so a table spanning pages 1 to 2 needs
        /// get_Left(1) and get_Left(2) as two calls.
        /// </summary>
        [DispId(32)]
        int get_Left([In] int PageIndex);
    }

    public partial class CscXDocTableClass
    {
        /// <summary>
        /// The class repeats identifiers 25 to 32.
        /// </summary>
        [DispId(25)]
        public virtual extern CscXDocTableColumns Columns { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(26)]
        public virtual extern string DebugInfo { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(27)]
        public virtual extern int EndPage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(28)]
        public virtual extern string ExtractionInfo { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(29)]
        public virtual extern CscXDocTableLineItemTemplate LineItemTemplate { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(30)]
        public virtual extern CscXDocTableRows Rows { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(31)]
        public virtual extern int StartPage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 32; MethodImpl sits beside DispId because this is a method.
        /// </summary>
        [DispId(32), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int get_Left([In] int PageIndex);
    }

    public partial interface ICscXDocTableCell
    {
        /// <summary>
        /// A read-only VARIANT, while RowIndex is a plain int. Unbox ColumnIndex only after
        /// checking its type.
        /// </summary>
        [DispId(30)]
        object ColumnIndex { [return: MarshalAs(UnmanagedType.Struct)] get; }

        /// <summary>
        /// A VARIANT that can hold text or another value; test the type before use.
        /// </summary>
        [DispId(31)]
        object DateFormatted { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT. Assigning a boxed DateTime sends VT_DATE, which comes back as DateTime.
        /// </summary>
        [DispId(32)]
        object DateValue { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A settable VARIANT, identifier 33.
        /// </summary>
        [DispId(33)]
        object DoubleFormatted { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A settable VARIANT, identifier 34.
        /// </summary>
        [DispId(34)]
        object DoubleTag { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT. Assigning 12.5 boxes a double and sends VT_R8; assigning the string "12.5"
        /// would send VT_BSTR instead.
        /// </summary>
        [DispId(35)]
        object DoubleValue { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable BSTR, identifier 36.
        /// </summary>
        [DispId(36)]
        string ErrorDescription { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable bool, identifier 37.
        /// </summary>
        [DispId(37)]
        bool ExtractionConfident { get; [param: In] set; }

        /// <summary>
        /// A VARIANT here, unlike the read-only bool ForcedValid on ICscXDocField. Assign a boxed
        /// bool to send VT_BOOL.
        /// </summary>
        [DispId(38)]
        object ForcedValid { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable BSTR, identifier 39.
        /// </summary>
        [DispId(39)]
        string ForcedValidDescription { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A VARIANT, identifier 40.
        /// </summary>
        [DispId(40)]
        object FormattingFailed { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable int, identifier 41.
        /// </summary>
        [DispId(41)]
        int GCID { get; [param: In] set; }

        /// <summary>
        /// Settable height, identifier 42.
        /// </summary>
        [DispId(42)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Settable left edge, identifier 43.
        /// </summary>
        [DispId(43)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 44.
        /// </summary>
        [DispId(44)]
        int LongTag { get; [param: In] set; }

        /// <summary>
        /// Settable bool, identifier 45.
        /// </summary>
        [DispId(45)]
        bool Modified { get; [param: In] set; }

        /// <summary>
        /// Settable page index, identifier 46.
        /// </summary>
        [DispId(46)]
        int PageIndex { get; [param: In] set; }

        /// <summary>
        /// Read-only int, identifier 47.
        /// </summary>
        [DispId(47)]
        int RowIndex { get; }

        /// <summary>
        /// Settable BSTR, identifier 48.
        /// </summary>
        [DispId(48)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A VARIANT, identifier 49.
        /// </summary>
        [DispId(49)]
        object TextlineIndexEnd { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT, identifier 50, paired with TextlineIndexEnd.
        /// </summary>
        [DispId(50)]
        object TextlineIndexStart { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable top edge, identifier 51.
        /// </summary>
        [DispId(51)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Settable bool, identifier 52.
        /// </summary>
        [DispId(52)]
        bool Valid { get; [param: In] set; }

        /// <summary>
        /// Settable width, identifier 53.
        /// </summary>
        [DispId(53)]
        int Width { get; [param: In] set; }
    }

    public partial class CscXDocTableCellClass
    {
        /// <summary>
        /// The class repeats identifiers 30 to 53.
        /// </summary>
        [DispId(30)]
        public virtual extern object ColumnIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(31)]
        public virtual extern object DateFormatted { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(32)]
        public virtual extern object DateValue { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(33)]
        public virtual extern object DoubleFormatted { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(34)]
        public virtual extern object DoubleTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Identifier 35, VARIANT each way.
        /// </summary>
        [DispId(35)]
        public virtual extern object DoubleValue { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(36)]
        public virtual extern string ErrorDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(37)]
        public virtual extern bool ExtractionConfident { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 38, VARIANT each way.
        /// </summary>
        [DispId(38)]
        public virtual extern object ForcedValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(39)]
        public virtual extern string ForcedValidDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(40)]
        public virtual extern object FormattingFailed { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(41)]
        public virtual extern int GCID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(42)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(43)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(44)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(45)]
        public virtual extern bool Modified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(46)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(47)]
        public virtual extern int RowIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(48)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(49)]
        public virtual extern object TextlineIndexEnd { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(50)]
        public virtual extern object TextlineIndexStart { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(51)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(52)]
        public virtual extern bool Valid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(53)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscXDocTableCellTemplate
    {
        /// <summary>
        /// A settable VARIANT, identifier 18.
        /// </summary>
        [DispId(18)]
        object CellType { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT, while MaxNumberOfLines is an int. Assigning 1 sends VT_I4.
        /// </summary>
        [DispId(19)]
        object FixedNumberOfLines { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable int, identifier 20.
        /// </summary>
        [DispId(20)]
        int GCID { get; [param: In] set; }

        /// <summary>
        /// Settable height, identifier 21.
        /// </summary>
        [DispId(21)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Settable left edge, identifier 22.
        /// </summary>
        [DispId(22)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 23.
        /// </summary>
        [DispId(23)]
        int MaxNumberOfLines { get; [param: In] set; }

        /// <summary>
        /// A VARIANT, identifier 24.
        /// </summary>
        [DispId(24)]
        object MinNumberOfLines { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT. A double such as 0.75 is sent as VT_R8.
        /// </summary>
        [DispId(25)]
        object NumericRatio { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT rather than a bool, so assign a boxed bool to send VT_BOOL.
        /// </summary>
        [DispId(26)]
        object Optional { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable int, identifier 27.
        /// </summary>
        [DispId(27)]
        int StartLine { get; [param: In] set; }

        /// <summary>
        /// Settable top edge, identifier 28.
        /// </summary>
        [DispId(28)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// A VARIANT, separate from CellType (identifier 18).
        /// </summary>
        [DispId(29)]
        object Type { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable width, identifier 30.
        /// </summary>
        [DispId(30)]
        int Width { get; [param: In] set; }
    }

    public partial class CscXDocTableCellTemplateClass
    {
        /// <summary>
        /// The class repeats identifiers 18 to 30.
        /// </summary>
        [DispId(18)]
        public virtual extern object CellType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(19)]
        public virtual extern object FixedNumberOfLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(20)]
        public virtual extern int GCID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(21)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(22)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(23)]
        public virtual extern int MaxNumberOfLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(24)]
        public virtual extern object MinNumberOfLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(25)]
        public virtual extern object NumericRatio { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(26)]
        public virtual extern object Optional { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(27)]
        public virtual extern int StartLine { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(28)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(29)]
        public virtual extern object Type { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(30)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscXDocTableCellTemplates
    {
        /// <summary>
        /// Identifier 8.
        /// </summary>
        [DispId(8)]
        int Count { get; }

        /// <summary>
        /// Identifier 9.
        /// </summary>
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableCellTemplate ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocTableCellTemplate this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 11.
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableCellTemplate get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocTableCellTemplatesClass
    {
        /// <summary>
        /// Identifier 8 on the class.
        /// </summary>
        [DispId(8)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 9 on the class.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableCellTemplate ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocTableCellTemplate this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 11 on the class.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableCellTemplate get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocTableCells
    {
        /// <summary>
        /// Identifier 3.
        /// </summary>
        [DispId(3)]
        int Count { get; }

        /// <summary>
        /// Identifier 4.
        /// </summary>
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableCell ItemByIndex([In] int Index);

        /// <summary>
        /// Name lookup, identifier 2.
        /// </summary>
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableCell ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Both indexers share identifier 0. C# picks the overload from the argument type, cells[2]
        /// or cells["Amount"], and both reach the default member.
        /// </summary>
        [DispId(0)]
        CscXDocTableCell this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The string overload of the default member; the name goes as a BSTR.
        /// </summary>
        [DispId(0)]
        CscXDocTableCell this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 6.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableCell get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocTableCellsClass
    {
        /// <summary>
        /// Identifier 3 on the class.
        /// </summary>
        [DispId(3)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 4 on the class.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableCell ItemByIndex([In] int Index);

        /// <summary>
        /// Identifier 2 on the class.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableCell ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscXDocTableCell this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The class keeps both identifier-0 indexers, matching the interface.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocTableCell this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableCell get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocTableColumn
    {
        /// <summary>
        /// Geometry of a column is per page and so comes as methods. Height(PageIndex) takes the
        /// page and returns an int.
        /// </summary>
        [DispId(8)]
        int Height([In] int PageIndex);

        /// <summary>
        /// Left(PageIndex), identifier 9, separate from get_Left (identifier 12).
        /// </summary>
        [DispId(9)]
        int Left([In] int PageIndex);

        /// <summary>
        /// Read-only BSTR, identifier 10.
        /// </summary>
        [DispId(10)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Top(PageIndex), identifier 6.
        /// </summary>
        [DispId(6)]
        int Top([In] int PageIndex);

        /// <summary>
        /// An enum, CscXDocInvoiceColumns, read as its underlying integer.
        /// </summary>
        [DispId(11)]
        CscXDocInvoiceColumns Type { get; }

        /// <summary>
        /// Width(PageIndex), identifier 7.
        /// </summary>
        [DispId(7)]
        int Width([In] int PageIndex);

        /// <summary>
        /// Identifier 12, a second per-page left edge beside Left (identifier 9).
        /// </summary>
        [DispId(12)]
        int get_Left([In] int PageIndex);

        /// <summary>
        /// Read-only int. Page indices for the per-page methods above usually start from it.
        /// </summary>
        [DispId(13)]
        int StartPage { get; }
    }

    public partial class CscXDocTableColumnClass
    {
        /// <summary>
        /// Declared first in the class though last in the interface. Only identifier 13 matters.
        /// </summary>
        [DispId(13)]
        public virtual extern int StartPage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 8, matching the interface.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Height([In] int PageIndex);

        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Left([In] int PageIndex);

        [DispId(10)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 6, matching the interface.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Top([In] int PageIndex);

        [DispId(11)]
        public virtual extern CscXDocInvoiceColumns Type { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Width([In] int PageIndex);

        /// <summary>
        /// Identifier 12, matching the interface.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int get_Left([In] int PageIndex);
    }

    public partial interface ICscXDocTableColumns
    {
        /// <summary>
        /// Identifier 4.
        /// </summary>
        [DispId(4)]
        int Count { get; }

        /// <summary>
        /// Identifier 5.
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableColumn ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocTableColumn this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 7.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableColumn get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocTableColumnsClass
    {
        /// <summary>
        /// Identifier 4 on the class.
        /// </summary>
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableColumn ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocTableColumn this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 7 on the class.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableColumn get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocTableHeaderCells
    {
        /// <summary>
        /// Identifier 1.
        /// </summary>
        [DispId(1)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocTableHeaderCell.
        /// </summary>
        [DispId(0)]
        CscXDocTableHeaderCell this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocTableHeaderLines
    {
        /// <summary>
        /// Identifier 1.
        /// </summary>
        [DispId(1)]
        int Count { get; }

        /// <summary>
        /// Returns the interface ICscXDocTableHeaderLine rather than a coclass type.
        /// </summary>
        [DispId(0)]
        ICscXDocTableHeaderLine this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocTableLineItemTemplate
    {
        /// <summary>
        /// Settable BSTR, identifier 23.
        /// </summary>
        [DispId(23)]
        string AnchorLocatorName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable int, identifier 24.
        /// </summary>
        [DispId(24)]
        int AnchorLocatorPosition { get; [param: In] set; }

        /// <summary>
        /// A VARIANT, identifier 25.
        /// </summary>
        [DispId(25)]
        object FixedNumberOfLines { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable height, identifier 26.
        /// </summary>
        [DispId(26)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// A VARIANT rather than a bool; assign a boxed bool to send VT_BOOL.
        /// </summary>
        [DispId(27)]
        object Initialized { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable left edge, identifier 28.
        /// </summary>
        [DispId(28)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// A VARIANT, identifier 29.
        /// </summary>
        [DispId(29)]
        object ManyComments { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Returns the template's cells as CscXDocTableCellTemplates.
        /// </summary>
        [DispId(30)]
        CscXDocTableCellTemplates MasterCells { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// decimal crosses as the COM DECIMAL type by default, so 0.5m is sent exactly as 0.5, with
        /// no binary rounding as a double would have.
        /// </summary>
        [DispId(31)]
        decimal MaxHorizontalOffset { get; [param: In] set; }

        /// <summary>
        /// decimal, identifier 32, under the same marshalling as MaxHorizontalOffset.
        /// </summary>
        [DispId(32)]
        decimal MaxVerticalOffset { get; [param: In] set; }

        /// <summary>
        /// decimal here, while most confidences in this file are double. Convert explicitly when
        /// comparing with a double score.
        /// </summary>
        [DispId(33)]
        decimal MinRegConfidence { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 34.
        /// </summary>
        [DispId(34)]
        int Page { get; [param: In] set; }

        /// <summary>
        /// A VARIANT, identifier 35.
        /// </summary>
        [DispId(35)]
        object RegistrationAnchor { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT, identifier 36.
        /// </summary>
        [DispId(36)]
        object RegistrationAutomatic { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable top edge, identifier 37.
        /// </summary>
        [DispId(37)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Settable width, identifier 38.
        /// </summary>
        [DispId(38)]
        int Width { get; [param: In] set; }
    }

    public partial class CscXDocTableLineItemTemplateClass
    {
        /// <summary>
        /// The class repeats identifiers 23 to 38.
        /// </summary>
        [DispId(23)]
        public virtual extern string AnchorLocatorName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(24)]
        public virtual extern int AnchorLocatorPosition { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(25)]
        public virtual extern object FixedNumberOfLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(26)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(27)]
        public virtual extern object Initialized { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(28)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(29)]
        public virtual extern object ManyComments { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(30)]
        public virtual extern CscXDocTableCellTemplates MasterCells { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 31, decimal get and set.
        /// </summary>
        [DispId(31)]
        public virtual extern decimal MaxHorizontalOffset { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(32)]
        public virtual extern decimal MaxVerticalOffset { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(33)]
        public virtual extern decimal MinRegConfidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(34)]
        public virtual extern int Page { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(35)]
        public virtual extern object RegistrationAnchor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(36)]
        public virtual extern object RegistrationAutomatic { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(37)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(38)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscXDocTableRow
    {
        /// <summary>
        /// Cells of the row, identifier 16.
        /// </summary>
        [DispId(16)]
        CscXDocTableCells Cells { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only int. With StartPage it gives the pages whose indices go to Top, Left, Width
        /// and Height.
        /// </summary>
        [DispId(17)]
        int EndPage { get; }

        /// <summary>
        /// Height(PageIndex), identifier 4.
        /// </summary>
        [DispId(4)]
        int Height([In] int PageIndex);

        /// <summary>
        /// Read-only int, identifier 18.
        /// </summary>
        [DispId(18)]
        int ID { get; }

        /// <summary>
        /// Left(PageIndex), identifier 19, separate from get_Left (identifier 21).
        /// </summary>
        [DispId(19)]
        int Left([In] int PageIndex);

        /// <summary>
        /// Read-only int, identifier 20.
        /// </summary>
        [DispId(20)]
        int StartPage { get; }

        /// <summary>
        /// Top(PageIndex), identifier 2. A row spanning pages 3 and 4 needs Top(3) and Top(4), two
        /// calls.
        /// </summary>
        [DispId(2)]
        int Top([In] int PageIndex);

        /// <summary>
        /// Width(PageIndex), identifier 3.
        /// </summary>
        [DispId(3)]
        int Width([In] int PageIndex);

        /// <summary>
        /// Identifier 21, a second per-page left edge.
        /// </summary>
        [DispId(21)]
        int get_Left([In] int PageIndex);

        /// <summary>
        /// Read-only int, identifier 22.
        /// </summary>
        [DispId(22)]
        int Tag { get; }
    }

    public partial class CscXDocTableRowClass
    {
        /// <summary>
        /// The class repeats identifiers 2 to 22.
        /// </summary>
        [DispId(16)]
        public virtual extern CscXDocTableCells Cells { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(17)]
        public virtual extern int EndPage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 4, a method forwarded with its page index.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Height([In] int PageIndex);

        [DispId(18)]
        public virtual extern int ID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Left([In] int PageIndex);

        [DispId(20)]
        public virtual extern int StartPage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Top([In] int PageIndex);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Width([In] int PageIndex);

        [DispId(21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int get_Left([In] int PageIndex);

        [DispId(22)]
        public virtual extern int Tag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocTableRows
    {
        /// <summary>
        /// Identifier 9.
        /// </summary>
        [DispId(9)]
        int Count { get; }

        /// <summary>
        /// Identifier 10.
        /// </summary>
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableRow ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocTableRow this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 12.
        /// </summary>
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTableRow get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocTableRowsClass
    {
        /// <summary>
        /// Identifier 9 on the class.
        /// </summary>
        [DispId(9)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 10 on the class.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableRow ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocTableRow this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 12 on the class.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTableRow get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocTextLine
    {
        /// <summary>
        /// A text line's geometry, identifiers 1, 3, 6 and 7, all read-only.
        /// </summary>
        [DispId(1)]
        int Height { get; }

        /// <summary>
        /// Document-wide index, identifier 2.
        /// </summary>
        [DispId(2)]
        int IndexOnDocument { get; }

        [DispId(3)]
        int Left { get; }

        /// <summary>
        /// Page index, identifier 4.
        /// </summary>
        [DispId(4)]
        int PageIndex { get; }

        /// <summary>
        /// Line text as a BSTR, identifier 5.
        /// </summary>
        [DispId(5)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        int Top { get; }

        [DispId(7)]
        int Width { get; }

        /// <summary>
        /// Words of the line, identifier 8.
        /// </summary>
        [DispId(8)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocTextLineClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 8.
        /// </summary>
        [DispId(1)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int IndexOnDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocTextLines
    {
        /// <summary>
        /// Identifier 5.
        /// </summary>
        [DispId(5)]
        int Count { get; }

        /// <summary>
        /// Identifier 6.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTextLine ItemByIndex([In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocTextLine this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 8.
        /// </summary>
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTextLine get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocTextLinesClass
    {
        /// <summary>
        /// Identifier 5 on the class.
        /// </summary>
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 6 on the class.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTextLine ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscXDocTextLine this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 8 on the class.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTextLine get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocTrackedProperty
    {
        /// <summary>
        /// An enum, CscXDocPropertyDataType, read as its underlying integer.
        /// </summary>
        [DispId(1)]
        CscXDocPropertyDataType DataType { get; }

        /// <summary>
        /// Read-only BSTR, identifier 2.
        /// </summary>
        [DispId(2)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscXDocTrackedPropertyClass
    {
        /// <summary>
        /// The class repeats identifiers 1 and 2.
        /// </summary>
        [DispId(1)]
        public virtual extern CscXDocPropertyDataType DataType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscXDocValidationItems
    {
        /// <summary>
        /// Identifier 7.
        /// </summary>
        [DispId(7)]
        int Count { get; }
    }

    public partial class CscXDocValidationItemsClass
    {
        /// <summary>
        /// Identifier 7 on the class.
        /// </summary>
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocVerificationItem
    {
        /// <summary>
        /// Read-only BSTR, identifier 1.
        /// </summary>
        [DispId(1)]
        string ErrorDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable height, identifier 2.
        /// </summary>
        [DispId(2)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Read-only int, identifier 3.
        /// </summary>
        [DispId(3)]
        int Index { get; }

        /// <summary>
        /// Read-only bool, identifier 4, distinguishing cell items from others.
        /// </summary>
        [DispId(4)]
        bool IsCell { get; }

        /// <summary>
        /// Settable left edge, identifier 5.
        /// </summary>
        [DispId(5)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Read-only BSTR, identifier 6.
        /// </summary>
        [DispId(6)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// An enum, CscValidationItemOwnerType, read as an integer.
        /// </summary>
        [DispId(7)]
        CscValidationItemOwnerType OwnerType { get; }

        /// <summary>
        /// Settable page index, identifier 8.
        /// </summary>
        [DispId(8)]
        int PageIndex { get; [param: In] set; }

        /// <summary>
        /// Settable BSTR, separate from the read-only ValidatedText (identifier 11).
        /// </summary>
        [DispId(9)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable top edge, identifier 10.
        /// </summary>
        [DispId(10)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Read-only BSTR. Writing Text does not, by declaration, write this.
        /// </summary>
        [DispId(11)]
        string ValidatedText { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Settable bool here, unlike the read-only Verified on documents and fields.
        /// </summary>
        [DispId(12)]
        bool Verified { get; [param: In] set; }

        /// <summary>
        /// Settable width, identifier 13.
        /// </summary>
        [DispId(13)]
        int Width { get; [param: In] set; }
    }

    public partial interface ICscXDocVerificationItems
    {
        /// <summary>
        /// Identifier 7.
        /// </summary>
        [DispId(7)]
        int Count { get; }

        /// <summary>
        /// Returns the interface ICscXDocVerificationItem through the default member.
        /// </summary>
        [DispId(0)]
        ICscXDocVerificationItem this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscVerificationItemsClass
    {
        /// <summary>
        /// CscVerificationItemsClass carries the same identifiers 7 and 0 as
        /// ICscXDocVerificationItems.
        /// </summary>
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0 on the class, returning the interface.
        /// </summary>
        [DispId(0)]
        public virtual extern ICscXDocVerificationItem this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocWord
    {
        /// <summary>
        /// Read-only height, identifier 1.
        /// </summary>
        [DispId(1)]
        int Height { get; }

        /// <summary>
        /// Position within the text line, identifier 2. It is one of four indices a word carries.
        /// </summary>
        [DispId(2)]
        int IndexInTextLine { get; }

        /// <summary>
        /// Document-wide position, identifier 3.
        /// </summary>
        [DispId(3)]
        int IndexOnDocument { get; }

        /// <summary>
        /// Position on the page, identifier 4, separate from the document-wide index.
        /// </summary>
        [DispId(4)]
        int IndexOnPage { get; }

        /// <summary>
        /// Left edge, identifier 5.
        /// </summary>
        [DispId(5)]
        int Left { get; }

        /// <summary>
        /// The line the word belongs to, identifier 6.
        /// </summary>
        [DispId(6)]
        int LineIndex { get; }

        /// <summary>
        /// Page index, identifier 7.
        /// </summary>
        [DispId(7)]
        int PageIndex { get; }

        /// <summary>
        /// Word text as a BSTR.
        /// </summary>
        [DispId(8)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Top edge, identifier 9.
        /// </summary>
        [DispId(9)]
        int Top { get; }

        /// <summary>
        /// Width, identifier 10.
        /// </summary>
        [DispId(10)]
        int Width { get; }
    }

    public partial class CscXDocWordClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 10.
        /// </summary>
        [DispId(1)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int IndexInTextLine { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern int IndexOnDocument { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int IndexOnPage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6)]
        public virtual extern int LineIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 8, a managed copy of the BSTR.
        /// </summary>
        [DispId(8)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(9)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(10)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocWords
    {
        /// <summary>
        /// Identifier 7.
        /// </summary>
        [DispId(7)]
        int Count { get; }

        /// <summary>
        /// Identifier 8.
        /// </summary>
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocWord ItemByIndex([In] int Index);

        /// <summary>
        /// Text of all the words as one BSTR, one call instead of Count calls.
        /// </summary>
        [DispId(9)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXDocWord this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 11.
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocWord get_ItemByIndex([In] int Index);
    }

    public partial class CscXDocWordsClass
    {
        /// <summary>
        /// Identifier 7 on the class.
        /// </summary>
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocWord ItemByIndex([In] int Index);

        /// <summary>
        /// Identifier 9 on the class.
        /// </summary>
        [DispId(9)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0)]
        public virtual extern CscXDocWord this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 11 on the class.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocWord get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXDocZones
    {
        /// <summary>
        /// Identifier 4.
        /// </summary>
        [DispId(4)]
        int Count { get; }

        /// <summary>
        /// Default member, returning CscXDocZone.
        /// </summary>
        [DispId(0)]
        CscXDocZone this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocZonesClass
    {
        /// <summary>
        /// Identifier 4 on the class.
        /// </summary>
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 0 on the class.
        /// </summary>
        [DispId(0)]
        public virtual extern CscXDocZone this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXDocument
    {
        /// <summary>
        /// Annotations of the document, identifier 1.
        /// </summary>
        [DispId(1)]
        CscXDocAnnotations Annotations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The underlying CscCDocument, with its own pages and source files.
        /// </summary>
        [DispId(2)]
        CscCDocument CDoc { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable here, unlike on ICscXDocInfo and ICscXDocPage. The setter passes an interface
        /// pointer; assigning null sends a null pointer.
        /// </summary>
        [DispId(3)]
        ICscResult ClassificationResult { [return: MarshalAs(UnmanagedType.Interface)] get; [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        /// <summary>
        /// Read-only bool, identifier 41.
        /// </summary>
        [DispId(41)]
        bool ClassificationUnconfident { get; }

        /// <summary>
        /// Three [In] arguments: a source document, a start index and a count. Both ints are
        /// adjacent, so named arguments keep them in order.
        /// </summary>
        [DispId(4)]
        void CopyPages([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDoc, [In] int Index, [In] int Count);

        /// <summary>
        /// Document sequences, identifier 5.
        /// </summary>
        [DispId(5)]
        CscXDocSequences DocSequences { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable BSTR here, while ICscXDocInfo.ExtractionClass is read-only.
        /// </summary>
        [DispId(6)]
        string ExtractionClass { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Fields of the document as CscXDocFields, identifier 7.
        /// </summary>
        [DispId(7)]
        CscXDocFields Fields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable BSTR, identifier 8.
        /// </summary>
        [DispId(8)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Read-only BSTR, identifier 9.
        /// </summary>
        [DispId(9)]
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Returns an unsigned mask. Passing it unchanged to SetFolderAccessPermissions writes back
        /// the same bits.
        /// </summary>
        [DispId(10)]
        uint GetFolderAccessPermissions();

        /// <summary>
        /// Takes an [In] int and returns an int, identifier 11.
        /// </summary>
        [DispId(11)]
        int GetLicensePayedCount([In] int VolumeData);

        /// <summary>
        /// Takes a page and X, Y coordinates and returns the word there, or null when the engine
        /// gives no word; test before use.
        /// </summary>
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocWord GetWordAtPoint([In] int CurrentDisplayPage, [In] int X, [In] int Y);

        /// <summary>
        /// Takes a page and a rectangle as Left, Top, Width and Height, in that order. Named
        /// arguments avoid swapping Width and Height.
        /// </summary>
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocWords GetWordsInRect([In] int PageIndex, [In] int Left, [In] int Top, [In] int Width, [In] int Height);

        /// <summary>
        /// Two [In] BSTRs, a file name then a source file type. Swapping them compiles but sends
        /// the wrong values.
        /// </summary>
        [DispId(14)]
        void Import([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string SourceFileType);

        /// <summary>
        /// Read-only int, identifier 15.
        /// </summary>
        [DispId(15)]
        int IndexInFolder { get; }

        /// <summary>
        /// Count and PageCount go as VARIANTs while Index is an int. Passing 2 for Count boxes it
        /// as VT_I4, and passing null sends an empty variant.
        /// </summary>
        [DispId(16)]
        void InsertPages([In, MarshalAs(UnmanagedType.Interface)] CscXDocument GxDoc, [In, MarshalAs(UnmanagedType.Struct)] object Count, [In] int Index, [In, MarshalAs(UnmanagedType.Struct)] object PageCount, [In] bool Arg5);

        /// <summary>
        /// Takes a page index and returns a VARIANT_BOOL, identifier 17.
        /// </summary>
        [DispId(17)]
        bool IsPdf([In] int CurrentDisplayPage);

        /// <summary>
        /// Read-only bool, identifier 18.
        /// </summary>
        [DispId(18)]
        bool IsProtected { get; }

        /// <summary>
        /// Loads from a path; LoadFromString (identifier 20) loads from XML text instead.
        /// </summary>
        [DispId(19)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// The XML crosses as one BSTR, so very large documents are copied whole in each direction.
        /// </summary>
        [DispId(20)]
        void LoadFromString([In, MarshalAs(UnmanagedType.BStr)] string XmlString);

        /// <summary>
        /// Returns CscXDocFields, the same type as Fields, under identifier 21. The two are
        /// separate members.
        /// </summary>
        [DispId(21)]
        CscXDocFields Locators { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Entry point to named entities, identifier 22.
        /// </summary>
        [DispId(22)]
        CscXDocNlp Nlp { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Pages of the document, enumerable through foreach.
        /// </summary>
        [DispId(23)]
        CscXDocPages Pages { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The containing folder, identifier 24, possibly null for a standalone document.
        /// </summary>
        [DispId(24)]
        CscXFolder ParentFolder { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Takes and returns nothing. Read GUID again afterwards to see the new value.
        /// </summary>
        [DispId(25)]
        void RefreshGuid();

        /// <summary>
        /// Identifier 43, far above its neighbours. It returns a new CscXDocument wrapper.
        /// </summary>
        [DispId(43)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocument Clone();

        /// <summary>
        /// A full name, a second string, and two page ints. The ints are adjacent, so named
        /// arguments make their roles explicit.
        /// </summary>
        [DispId(26)]
        void ReplacePageSourceFile([In, MarshalAs(UnmanagedType.BStr)] string FullName, [In, MarshalAs(UnmanagedType.BStr)] string Arg2, [In] int PdfPage, [In] int PdfPage2);

        /// <summary>
        /// Representations of the document, identifier 27.
        /// </summary>
        [DispId(27)]
        CscXDocRepresentations Representations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Saves to the document's current file, identifier 28.
        /// </summary>
        [DispId(28)]
        void Save();

        /// <summary>
        /// Arg2 defaults to false. SaveAs(path) compiles to SaveAs(path, false) in the caller, so
        /// changing the default here takes effect only once callers are recompiled.
        /// </summary>
        [DispId(29)]
        void SaveAs([In, MarshalAs(UnmanagedType.BStr)] string NewFilename, [In] bool Arg2 = false);

        /// <summary>
        /// The document as one BSTR, the counterpart of LoadFromString.
        /// </summary>
        [DispId(30)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SaveToString();

        /// <summary>
        /// Takes one CscXFolderAccessPermissions value, passed as its underlying integer.
        /// </summary>
        [DispId(31)]
        void SetFolderAccessPermission([In] CscXFolderAccessPermissions eNewVal);

        /// <summary>
        /// Takes the whole unsigned mask, the plural counterpart of GetFolderAccessPermissions.
        /// </summary>
        [DispId(32)]
        void SetFolderAccessPermissions([In] uint nNewVal);

        /// <summary>
        /// Text lines of the document, identifier 33.
        /// </summary>
        [DispId(33)]
        CscXDocTextLines TextLines { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable int, identifier 34.
        /// </summary>
        [DispId(34)]
        int TimeClassSeparation { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 35.
        /// </summary>
        [DispId(35)]
        int TimeClassification { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 36.
        /// </summary>
        [DispId(36)]
        int TimeExtraction { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 37. The four Time... members are independent; the document adds
        /// none of them up.
        /// </summary>
        [DispId(37)]
        int TimeOCR { get; [param: In] set; }

        /// <summary>
        /// User statistics, identifier 42.
        /// </summary>
        [DispId(42)]
        CscUsrStatistics UsrStatistics { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable bool here, unlike on ICscXDocInfo and ICscXFolder.
        /// </summary>
        [DispId(38)]
        bool Valid { get; [param: In] set; }

        /// <summary>
        /// Words of the document, identifier 39.
        /// </summary>
        [DispId(39)]
        CscXDocWords Words { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Key/value store, identifier 40.
        /// </summary>
        [DispId(40)]
        ICscXValues XValues { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXDocumentClass
    {
        /// <summary>
        /// The class repeats ICscXDocument's identifiers member by member. A number changed on one
        /// side must change on the other.
        /// </summary>
        [DispId(1)]
        public virtual extern CscXDocAnnotations Annotations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2)]
        public virtual extern CscCDocument CDoc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 3; the setter passes an interface pointer, not a copy of the result.
        /// </summary>
        [DispId(3)]
        public virtual extern ICscResult ClassificationResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        [DispId(41)]
        public virtual extern bool ClassificationUnconfident { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 4; the source document goes as an interface pointer.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CopyPages([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDoc, [In] int Index, [In] int Count);

        [DispId(5)]
        public virtual extern CscXDocSequences DocSequences { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(6)]
        public virtual extern string ExtractionClass { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        public virtual extern CscXDocFields Fields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(8)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 10, returning a uint.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern uint GetFolderAccessPermissions();

        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetLicensePayedCount([In] int VolumeData);

        /// <summary>
        /// Identifier 12; the three ints go by value.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocWord GetWordAtPoint([In] int CurrentDisplayPage, [In] int X, [In] int Y);

        /// <summary>
        /// Identifier 13; the five ints go in declaration order.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocWords GetWordsInRect([In] int PageIndex, [In] int Left, [In] int Top, [In] int Width, [In] int Height);

        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Import([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string SourceFileType);

        [DispId(15)]
        public virtual extern int IndexInFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 16, with two VARIANT parameters and one VARIANT_BOOL.
        /// </summary>
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void InsertPages([In, MarshalAs(UnmanagedType.Interface)] CscXDocument GxDoc, [In, MarshalAs(UnmanagedType.Struct)] object Count, [In] int Index, [In, MarshalAs(UnmanagedType.Struct)] object PageCount, [In] bool Arg5);

        [DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool IsPdf([In] int CurrentDisplayPage);

        [DispId(18)]
        public virtual extern bool IsProtected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void LoadFromString([In, MarshalAs(UnmanagedType.BStr)] string XmlString);

        [DispId(21)]
        public virtual extern CscXDocFields Locators { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(22)]
        public virtual extern CscXDocNlp Nlp { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(23)]
        public virtual extern CscXDocPages Pages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(24)]
        public virtual extern CscXFolder ParentFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void RefreshGuid();

        /// <summary>
        /// Identifier 43, matching the interface.
        /// </summary>
        [DispId(43), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocument Clone();

        [DispId(26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ReplacePageSourceFile([In, MarshalAs(UnmanagedType.BStr)] string FullName, [In, MarshalAs(UnmanagedType.BStr)] string Arg2, [In] int PdfPage, [In] int PdfPage2);

        [DispId(27)]
        public virtual extern CscXDocRepresentations Representations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(28), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Save();

        /// <summary>
        /// The default false is repeated on the class, so callers holding CscXDocumentClass can
        /// omit Arg2 too.
        /// </summary>
        [DispId(29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SaveAs([In, MarshalAs(UnmanagedType.BStr)] string NewFilename, [In] bool Arg2 = false);

        /// <summary>
        /// Identifier 30, returning a BSTR.
        /// </summary>
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string SaveToString();

        /// <summary>
        /// Identifier 31, an enum passed as an integer.
        /// </summary>
        [DispId(31), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetFolderAccessPermission([In] CscXFolderAccessPermissions eNewVal);

        /// <summary>
        /// Identifier 32, a uint passed by value.
        /// </summary>
        [DispId(32), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetFolderAccessPermissions([In] uint nNewVal);

        [DispId(33)]
        public virtual extern CscXDocTextLines TextLines { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(34)]
        public virtual extern int TimeClassSeparation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(35)]
        public virtual extern int TimeClassification { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(36)]
        public virtual extern int TimeExtraction { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(37)]
        public virtual extern int TimeOCR { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(42)]
        public virtual extern CscUsrStatistics UsrStatistics { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 38, get and set.
        /// </summary>
        [DispId(38)]
        public virtual extern bool Valid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(39)]
        public virtual extern CscXDocWords Words { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(40)]
        public virtual extern ICscXValues XValues { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXFolder
    {
        /// <summary>
        /// Statistics of the active session, identifier 33.
        /// </summary>
        [DispId(33)]
        CscUsrStatistic ActiveSessionStatistics { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Spelt Displayname, unlike ICscXDocInfo.DisplayName. In C# the spelling must match
        /// exactly; dispatch uses only identifier 1.
        /// </summary>
        [DispId(1)]
        string Displayname { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Documents of the folder, identifier 2.
        /// </summary>
        [DispId(2)]
        CscXDocInfos DocInfos { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Review state of the folder, identifier 3.
        /// </summary>
        [DispId(3)]
        CscDocumentReview DocumentReview { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Folder fields as the interface ICscXFolderFields.
        /// </summary>
        [DispId(4)]
        ICscXFolderFields Fields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Settable BSTR, identifier 5.
        /// </summary>
        [DispId(5)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Subfolders as the interface ICscXFolders.
        /// </summary>
        [DispId(6)]
        ICscXFolders Folders { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Read-only BSTR, identifier 7.
        /// </summary>
        [DispId(7)]
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Takes a global index, identifier 8. It may return null for an index the engine does not
        /// find; test before use.
        /// </summary>
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocInfo GetDocInfoByGlobalIndex([In] int Index);

        /// <summary>
        /// Returns an unsigned mask, identifier 9.
        /// </summary>
        [DispId(9)]
        uint GetFolderAccessPermissions();

        /// <summary>
        /// Takes a global folder index, identifier 10.
        /// </summary>
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXFolder GetFolderByGlobalIndex([In] int GlobalFolderIndex);

        /// <summary>
        /// Returns an int, identifier 34.
        /// </summary>
        [DispId(34)]
        int GetNotVerifiedDocumentCount();

        /// <summary>
        /// Returns the root, identifier 11. On the root itself IsRootFolder is the direct test.
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXFolder GetRootFolder();

        /// <summary>
        /// Returns an int, identifier 12.
        /// </summary>
        [DispId(12)]
        int GetTotalDocumentCount();

        /// <summary>
        /// Returns an int, identifier 13, separate from the TotalFolders property (identifier 201).
        /// </summary>
        [DispId(13)]
        int GetTotalFolderCount();

        /// <summary>
        /// Read-only int, identifier 14.
        /// </summary>
        [DispId(14)]
        int GlobalIndex { get; }

        /// <summary>
        /// Read-only int, identifier 15.
        /// </summary>
        [DispId(15)]
        int IndexInFolder { get; }

        /// <summary>
        /// A path and three adjacent bools. Named arguments, such as ReadRecursive: true, keep the
        /// flags from being swapped.
        /// </summary>
        [DispId(16)]
        void InitFromDirectory([In, MarshalAs(UnmanagedType.BStr)] string Path, [In] bool ReadRecursive, [In] bool ReadRecursiveAsFolders, [In] bool Arg4);

        /// <summary>
        /// A path and five adjacent bools, which are easy to misorder. A call such as
        /// InitFromDirectoryMixedFiles(path, LoadTif: true, LoadTxt: false, LoadPDF: true,
        /// ReadRecursive: false, ReadRecursiveAsFolders: false) makes each flag explicit.
        /// </summary>
        [DispId(17)]
        void InitFromDirectoryMixedFiles([In, MarshalAs(UnmanagedType.BStr)] string Path, [In] bool LoadTif, [In] bool LoadTxt, [In] bool LoadPDF, [In] bool ReadRecursive, [In] bool ReadRecursiveAsFolders);

        /// <summary>
        /// Returns CscXDocInfoInitMode, identifier 35.
        /// </summary>
        [DispId(35)]
        CscXDocInfoInitMode InitMode { get; }

        /// <summary>
        /// Read-only bool, identifier 18.
        /// </summary>
        [DispId(18)]
        bool IsRootFolder { get; }

        /// <summary>
        /// Read-only int depth, identifier 19.
        /// </summary>
        [DispId(19)]
        int Level { get; }

        /// <summary>
        /// Loads from a path, identifier 20.
        /// </summary>
        [DispId(20)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Settable int, identifier 21.
        /// </summary>
        [DispId(21)]
        int LongTag { get; [param: In] set; }

        /// <summary>
        /// Read-only bool, identifier 22.
        /// </summary>
        [DispId(22)]
        bool Modified { get; }

        /// <summary>
        /// Takes a document info and an index, identifier 23. The document goes as an interface
        /// pointer.
        /// </summary>
        [DispId(23)]
        void MoveDocumentIntoFolder([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo XDocInfo, [In] int Index);

        /// <summary>
        /// An enum, CscInteractiveMode, read and written as its underlying integer.
        /// </summary>
        [DispId(37)]
        CscInteractiveMode InteractiveMode { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 24.
        /// </summary>
        [DispId(24)]
        int NextValidationInstance { get; [param: In] set; }

        /// <summary>
        /// The parent folder, possibly null at the root.
        /// </summary>
        [DispId(25)]
        CscXFolder ParentFolder { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Takes a CscXDocModuleStatistic value, passed as an integer.
        /// </summary>
        [DispId(36)]
        void ResetDocumentSessionStatistics([In] CscXDocModuleStatistic Module);

        /// <summary>
        /// Saves the folder, identifier 26.
        /// </summary>
        [DispId(26)]
        void Save();

        /// <summary>
        /// Takes one enum value, identifier 27.
        /// </summary>
        [DispId(27)]
        void SetFolderAccessPermission([In] CscXFolderAccessPermissions eNewVal);

        /// <summary>
        /// Takes the whole uint mask, identifier 28.
        /// </summary>
        [DispId(28)]
        void SetFolderAccessPermissions([In] uint nNewVal);

        /// <summary>
        /// One bool argument, identifier 29, sent as VARIANT_BOOL.
        /// </summary>
        [DispId(29)]
        void SetSingleDocumentMode([In] bool Arg1);

        /// <summary>
        /// Read-only bool, identifier 30.
        /// </summary>
        [DispId(30)]
        bool Valid { get; }

        /// <summary>
        /// Read-only bool, identifier 31.
        /// </summary>
        [DispId(31)]
        bool Verified { get; }

        /// <summary>
        /// Key/value store, identifier 32.
        /// </summary>
        [DispId(32)]
        ICscXValues XValues { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXFolderClass
    {
        /// <summary>
        /// The class repeats ICscXFolder's identifiers member by member.
        /// </summary>
        [DispId(33)]
        public virtual extern CscUsrStatistic ActiveSessionStatistics { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1)]
        public virtual extern string Displayname { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern CscXDocInfos DocInfos { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(3)]
        public virtual extern CscDocumentReview DocumentReview { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(4)]
        public virtual extern ICscXFolderFields Fields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(5)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        public virtual extern ICscXFolders Folders { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(7)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 8, returning a wrapped interface pointer or null.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocInfo GetDocInfoByGlobalIndex([In] int Index);

        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern uint GetFolderAccessPermissions();

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXFolder GetFolderByGlobalIndex([In] int GlobalFolderIndex);

        [DispId(34), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetNotVerifiedDocumentCount();

        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXFolder GetRootFolder();

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetTotalDocumentCount();

        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetTotalFolderCount();

        [DispId(14)]
        public virtual extern int GlobalIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(15)]
        public virtual extern int IndexInFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 16; the bools go as VARIANT_BOOL in declaration order.
        /// </summary>
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void InitFromDirectory([In, MarshalAs(UnmanagedType.BStr)] string Path, [In] bool ReadRecursive, [In] bool ReadRecursiveAsFolders, [In] bool Arg4);

        /// <summary>
        /// Identifier 17; the five bools go in declaration order.
        /// </summary>
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void InitFromDirectoryMixedFiles([In, MarshalAs(UnmanagedType.BStr)] string Path, [In] bool LoadTif, [In] bool LoadTxt, [In] bool LoadPDF, [In] bool ReadRecursive, [In] bool ReadRecursiveAsFolders);

        [DispId(35)]
        public virtual extern CscXDocInfoInitMode InitMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(18)]
        public virtual extern bool IsRootFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(19)]
        public virtual extern int Level { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(21)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(22)]
        public virtual extern bool Modified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 23, matching the interface.
        /// </summary>
        [DispId(23), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void MoveDocumentIntoFolder([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo XDocInfo, [In] int Index);

        /// <summary>
        /// Identifier 37, get and set.
        /// </summary>
        [DispId(37)]
        public virtual extern CscInteractiveMode InteractiveMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(24)]
        public virtual extern int NextValidationInstance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(25)]
        public virtual extern CscXFolder ParentFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 36, matching the interface.
        /// </summary>
        [DispId(36), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ResetDocumentSessionStatistics([In] CscXDocModuleStatistic Module);

        [DispId(26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Save();

        [DispId(27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetFolderAccessPermission([In] CscXFolderAccessPermissions eNewVal);

        [DispId(28), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetFolderAccessPermissions([In] uint nNewVal);

        [DispId(29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetSingleDocumentMode([In] bool Arg1);

        [DispId(30)]
        public virtual extern bool Valid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(31)]
        public virtual extern bool Verified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(32)]
        public virtual extern ICscXValues XValues { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscXFolderField
    {
        /// <summary>
        /// A VARIANT here, where ICscXDocField.Confidence is a double. Assigning 0.9 boxes a double
        /// and sends VT_R8.
        /// </summary>
        [DispId(1)]
        object Confidence { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A settable VARIANT, identifier 2.
        /// </summary>
        [DispId(2)]
        object DateFormatted { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT. A boxed DateTime is sent as VT_DATE.
        /// </summary>
        [DispId(3)]
        object DateValue { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A settable VARIANT, identifier 4.
        /// </summary>
        [DispId(4)]
        object DoubleFormatted { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT. A boxed double is sent as VT_R8.
        /// </summary>
        [DispId(5)]
        object DoubleValue { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable BSTR, identifier 6.
        /// </summary>
        [DispId(6)]
        string ErrorDescription { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable bool, identifier 7.
        /// </summary>
        [DispId(7)]
        bool ExtractionConfident { get; [param: In] set; }

        /// <summary>
        /// A VARIANT; assign a boxed bool to send VT_BOOL.
        /// </summary>
        [DispId(8)]
        object ForcedValid { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable BSTR, identifier 9.
        /// </summary>
        [DispId(9)]
        string ForcedValidDescription { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A VARIANT, identifier 10.
        /// </summary>
        [DispId(10)]
        object FormattingFailed { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable height, identifier 11.
        /// </summary>
        [DispId(11)]
        int Height { get; [param: In] set; }

        /// <summary>
        /// Settable left edge, identifier 12.
        /// </summary>
        [DispId(12)]
        int Left { get; [param: In] set; }

        /// <summary>
        /// Settable int, identifier 13.
        /// </summary>
        [DispId(13)]
        int LongTag { get; [param: In] set; }

        /// <summary>
        /// Settable bool, identifier 14.
        /// </summary>
        [DispId(14)]
        bool Modified { get; [param: In] set; }

        /// <summary>
        /// Read-only BSTR, identifier 15.
        /// </summary>
        [DispId(15)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// A VARIANT, identifier 16.
        /// </summary>
        [DispId(16)]
        object OriginalText { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT, identifier 17.
        /// </summary>
        [DispId(17)]
        object OriginalValid { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// A VARIANT, identifier 18.
        /// </summary>
        [DispId(18)]
        object OriginalVerified { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        /// <summary>
        /// Settable page index, identifier 19.
        /// </summary>
        [DispId(19)]
        int PageIndex { get; [param: In] set; }

        /// <summary>
        /// Settable BSTR, identifier 20.
        /// </summary>
        [DispId(20)]
        string StringTag { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable BSTR, separate from ValidatedText (identifier 24).
        /// </summary>
        [DispId(21)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable top edge, identifier 22.
        /// </summary>
        [DispId(22)]
        int Top { get; [param: In] set; }

        /// <summary>
        /// Settable bool, identifier 23.
        /// </summary>
        [DispId(23)]
        bool Valid { get; [param: In] set; }

        /// <summary>
        /// Settable here, unlike the read-only ValidatedText on ICscXDocVerificationItem.
        /// </summary>
        [DispId(24)]
        string ValidatedText { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Settable bool here, unlike on ICscXFolder.
        /// </summary>
        [DispId(25)]
        bool Verified { get; [param: In] set; }

        /// <summary>
        /// Settable width, identifier 26.
        /// </summary>
        [DispId(26)]
        int Width { get; [param: In] set; }
    }

    public partial class CscXFolderFieldClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 26 from ICscXFolderField.
        /// </summary>
        [DispId(1)]
        public virtual extern object Confidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(2)]
        public virtual extern object DateFormatted { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(3)]
        public virtual extern object DateValue { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(4)]
        public virtual extern object DoubleFormatted { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(5)]
        public virtual extern object DoubleValue { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(6)]
        public virtual extern string ErrorDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        public virtual extern bool ExtractionConfident { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern object ForcedValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(9)]
        public virtual extern string ForcedValidDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(10)]
        public virtual extern object FormattingFailed { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(11)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(12)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(13)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(14)]
        public virtual extern bool Modified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(15)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(16)]
        public virtual extern object OriginalText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(17)]
        public virtual extern object OriginalValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(18)]
        public virtual extern object OriginalVerified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(19)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(20)]
        public virtual extern string StringTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(21)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(22)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(23)]
        public virtual extern bool Valid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Identifier 24, BSTR each way.
        /// </summary>
        [DispId(24)]
        public virtual extern string ValidatedText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(25)]
        public virtual extern bool Verified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(26)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscXFolderFieldStatistics
    {
        /// <summary>
        /// Identifier 1.
        /// </summary>
        [DispId(1)]
        int Count { get; }

        /// <summary>
        /// Returns the interface ICscXFolderFieldStatistic through the default member.
        /// </summary>
        [DispId(0)]
        ICscXFolderFieldStatistic this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// A field name as BSTR and a bool as VARIANT_BOOL, identifier 2.
        /// </summary>
        [DispId(2)]
        void SetUserChanged([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] bool newVal);
    }

    public partial interface ICscXFolderFields
    {
        /// <summary>
        /// Identifier 1.
        /// </summary>
        [DispId(1)]
        int Count { get; }

        /// <summary>
        /// Identifier 6, separate from get_Exists (identifier 5) though both take a name.
        /// </summary>
        [DispId(6)]
        bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Identifier 2.
        /// </summary>
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXFolderField ItemByIndex([In] int Index);

        /// <summary>
        /// Name lookup, identifier 3. Call Exists first when the name may be absent.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXFolderField ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Default member, int key only.
        /// </summary>
        [DispId(0)]
        CscXFolderField this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 5, the method form beside Exists.
        /// </summary>
        [DispId(5)]
        bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial interface ICscXFolders
    {
        /// <summary>
        /// Adds a folder passed as an interface pointer, identifier 1.
        /// </summary>
        [DispId(1)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscXFolder NewFolder);

        /// <summary>
        /// Identifier 2.
        /// </summary>
        [DispId(2)]
        int Count { get; }

        /// <summary>
        /// Identifier 3.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXFolder ItemByIndex([In] int Index);

        /// <summary>
        /// A folder and an index, identifier 4.
        /// </summary>
        [DispId(4)]
        void MoveInto([In, MarshalAs(UnmanagedType.Interface)] CscXFolder OldXFolder, [In] int Index);

        /// <summary>
        /// Default member, identifier 0.
        /// </summary>
        [DispId(0)]
        CscXFolder this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Identifier 6.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXFolder get_ItemByIndex([In] int Index);
    }

    public partial interface ICscXValue
    {
        /// <summary>
        /// Read-only BSTR, identifier 1.
        /// </summary>
        [DispId(1)]
        string Key { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only bool, identifier 2.
        /// </summary>
        [DispId(2)]
        bool MustSynchronize { get; }

        /// <summary>
        /// The value as a BSTR, so numbers arrive as text.
        /// </summary>
        [DispId(3)]
        string Value { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscXValueClass
    {
        /// <summary>
        /// The class repeats identifiers 1 to 3.
        /// </summary>
        [DispId(1)]
        public virtual extern string Key { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern bool MustSynchronize { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern string Value { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscXValues
    {
        /// <summary>
        /// Two BSTRs then a bool. The second parameter is named GUID but is a plain string, so any
        /// text compiles.
        /// </summary>
        [DispId(1)]
        void Add([In, MarshalAs(UnmanagedType.BStr)] string Arg1, [In, MarshalAs(UnmanagedType.BStr)] string GUID, [In] bool Arg3);

        /// <summary>
        /// Identifier 2.
        /// </summary>
        [DispId(2)]
        int Count { get; }

        /// <summary>
        /// Deletes by key, identifier 3. Check ItemExists first when the key may be absent.
        /// </summary>
        [DispId(3)]
        void Delete([In, MarshalAs(UnmanagedType.BStr)] string Key);

        /// <summary>
        /// Identifier 4.
        /// </summary>
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXValue ItemByIndex([In] int Index);

        /// <summary>
        /// Identifier 5, returning a CscXValue from which Key, Value and MustSynchronize are read
        /// separately.
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXValue ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Identifier 6, separate from get_ItemExists (identifier 9).
        /// </summary>
        [DispId(6)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Arg1);

        /// <summary>
        /// A key and a new value as BSTRs, identifier 7.
        /// </summary>
        [DispId(7)]
        void Set([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        /// <summary>
        /// The default member keyed by a string returns the value itself as a string. values["k"]
        /// is one call, while ItemByName("k").Value is two.
        /// </summary>
        [DispId(0)]
        string this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 9, the method form beside ItemExists.
        /// </summary>
        [DispId(9)]
        bool get_ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Arg1);

        /// <summary>
        /// Identifier 10, separate from ItemByIndex (identifier 4).
        /// </summary>
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXValue get_ItemByIndex([In] int Index);
    }

    public partial interface CscXDocument : _ICscXDocumentEvents_Event
    {
    }

    public partial class CscXDocumentClass : _ICscXDocumentEvents_Event
    {
        /// <summary>
        /// An extern event: the runtime supplies its add and remove accessors. A handler subscribed
        /// with += keeps its target reachable from the wrapper until it is removed with -=.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscXDocumentEvents_FieldTextChangedEventHandler FieldTextChanged;

        /// <summary>
        /// Handlers must match _ICscXDocumentEvents_FieldStateChangedEventHandler; the runtime
        /// supplies add and remove.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_FieldStateChangedEventHandler FieldStateChanged;

        /// <summary>
        /// Handlers match the TableCellTextChanged delegate type, and the accessors come from the
        /// runtime.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableCellTextChangedEventHandler TableCellTextChanged;

        /// <summary>
        /// Extern event with runtime-supplied accessors; remove handlers with -= when the
        /// subscriber no longer needs them.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableCellStateChangedEventHandler TableCellStateChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_TableRowAddedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableRowAddedEventHandler TableRowAdded;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_TableRowDeletedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableRowDeletedEventHandler TableRowDeleted;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_TableRowsClearedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableRowsClearedEventHandler TableRowsCleared;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_DocumentStateChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_DocumentStateChangedEventHandler DocumentStateChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_DocumentSavedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_DocumentSavedEventHandler DocumentSaved;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_PageStructureChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_PageStructureChangedEventHandler PageStructureChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_TableRowMovedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableRowMovedEventHandler TableRowMoved;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_TableRowsSwappedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableRowsSwappedEventHandler TableRowsSwapped;

        /// <summary>
        /// Handlers match the DocumentNextValidationInstanceChanged delegate type.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler DocumentNextValidationInstanceChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_FieldVerifiedChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_FieldVerifiedChangedEventHandler FieldVerifiedChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler DocumentVerifiedChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_FieldChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_FieldChangedEventHandler FieldChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_TableCellChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_TableCellChangedEventHandler TableCellChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_DocumentClassChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_DocumentClassChangedEventHandler DocumentClassChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_PageRotationChangedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_PageRotationChangedEventHandler PageRotationChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_DocumentModifiedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_DocumentModifiedEventHandler DocumentModified;

        /// <summary>
        /// Handlers match the ForceClassificationOnlineLearningChanged delegate type.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_ForceClassificationOnlineLearningChangedEventHandler ForceClassificationOnlineLearningChanged;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_FieldAddedEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_FieldAddedEventHandler FieldAdded;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_OnLoadAcquireDecryptionTokenEventHandler, with
        /// accessors from the runtime.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_OnLoadAcquireDecryptionTokenEventHandler OnLoadAcquireDecryptionToken;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_OnSaveAcquireDecryptionTokenEventHandler.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_OnSaveAcquireDecryptionTokenEventHandler OnSaveAcquireDecryptionToken;

        /// <summary>
        /// Handlers match _ICscXDocumentEvents_DocumentValidateExecutedEventHandler. This is the
        /// last event the class declares.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscXDocumentEvents_DocumentValidateExecutedEventHandler DocumentValidateExecuted;
    }
}

namespace Galtarix.Cascade.XDoc
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    // The forced-valid state of document review on a document and on a folder, as the review sets it.
    public partial interface ICscXDocument
    {
        /// <summary>
        /// The reason is a settable BSTR, identifier 44, separate from the flag that
        /// SetDocumentReviewForceValid sets.
        /// </summary>
        [DispId(44)]
        string DocumentReviewForceValidReason { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A method, not a property setter, so there is no matching getter on this interface. It
        /// sends one VARIANT_BOOL.
        /// </summary>
        [DispId(45)]
        void SetDocumentReviewForceValid([In] bool ForceValid);

        /// <summary>
        /// Read-only bool, identifier 46, while Valid on the same interface is settable.
        /// </summary>
        [DispId(46)]
        bool Verified { get; }

        /// <summary>
        /// Read-only BSTR, identifier 47. A null BSTR arrives as null.
        /// </summary>
        [DispId(47)]
        string ErrorDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        // The text line of a page that a vertical position falls on (the language-pack training picks header lines so).
        [DispId(48)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocTextLine GetTextLineAtPos([In] int PageIndex, [In] int Top);
    }

    public partial class CscXDocumentClass
    {
        /// <summary>
        /// The class repeats identifier 44 on both accessors.
        /// </summary>
        [DispId(44)]
        public virtual extern string DocumentReviewForceValidReason { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Identifier 45, matching the interface.
        /// </summary>
        [DispId(45), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetDocumentReviewForceValid([In] bool ForceValid);

        /// <summary>
        /// Identifier 46, read-only.
        /// </summary>
        [DispId(46)]
        public virtual extern bool Verified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Identifier 47, read-only.
        /// </summary>
        [DispId(47)]
        public virtual extern string ErrorDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 48; page index and top go as ints, and the line comes back as a wrapped
        /// pointer or null.
        /// </summary>
        [DispId(48), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocTextLine GetTextLineAtPos([In] int PageIndex, [In] int Top);
    }

    public partial interface ICscXFolder
    {
        /// <summary>
        /// Settable BSTR, identifier 41, on the folder.
        /// </summary>
        [DispId(41)]
        string DocumentReviewForceValidReason { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A method taking one bool, identifier 42.
        /// </summary>
        [DispId(42)]
        void SetDocumentReviewForceValid([In] bool ForceValid);

        /// <summary>
        /// Read-only BSTR on the folder.
        /// </summary>
        [DispId(43)]
        string ErrorDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscXFolderClass
    {
        /// <summary>
        /// The class repeats identifier 41 on both accessors.
        /// </summary>
        [DispId(41)]
        public virtual extern string DocumentReviewForceValidReason { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Identifier 42, matching the interface.
        /// </summary>
        [DispId(42), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetDocumentReviewForceValid([In] bool ForceValid);

        /// <summary>
        /// Read-only, matching the interface.
        /// </summary>
        [DispId(43)]
        public virtual extern string ErrorDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    // Members that the designer (119) uses.
    public partial interface ICscXFolder
    {
        /// <summary>
        /// A property, identifier 201, separate from the GetTotalFolderCount method (identifier
        /// 13).
        /// </summary>
        [DispId(201)]
        int TotalFolders { get; }
        /// <summary>
        /// Read-only bool, identifier 202. ICscXDocument declares its own ValidateAllPerformed.
        /// </summary>
        [DispId(202)]
        bool ValidateAllPerformed { get; }

        /// <summary>
        /// Takes nothing and returns an int.
        /// </summary>
        [DispId(43)]
        int GetInvalidDocumentCount();

        /// <summary>
        /// Takes an instance index, like ICscXDocInfo.ValidForInstance, and returns an int.
        /// </summary>
        [DispId(44)]
        int GetInvalidFolderCount([In] int InstanceIndex);

        /// <summary>
        /// Takes nothing and returns an int, the folder-level counterpart of
        /// GetNotVerifiedDocumentCount.
        /// </summary>
        [DispId(45)]
        int GetNotVerifiedFolderCount();
    }

    public partial class CscXFolderClass
    {
        /// <summary>
        /// Identifier 201 on the class.
        /// </summary>
        [DispId(201)]
        public virtual extern int TotalFolders { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Identifier 202 on the class.
        /// </summary>
        [DispId(202)]
        public virtual extern bool ValidateAllPerformed { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Forwards with no arguments.
        /// </summary>
        [DispId(43), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetInvalidDocumentCount();

        /// <summary>
        /// Forwards the instance index by value.
        /// </summary>
        [DispId(44), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetInvalidFolderCount([In] int InstanceIndex);

        /// <summary>
        /// Forwards with no arguments.
        /// </summary>
        [DispId(45), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetNotVerifiedFolderCount();
    }

    public partial interface ICscXDocInfo
    {
        /// <summary>
        /// Read-only bool, separate from Verified on the same interface.
        /// </summary>
        [DispId(72)]
        bool InitialVerified { get; }
    }

    public partial class CscXDocInfoClass
    {
        /// <summary>
        /// Read-only, matching the interface.
        /// </summary>
        [DispId(72)]
        public virtual extern bool InitialVerified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    // Members that the designer (119) uses.
    public partial interface ICscXDocKeyword
    {
        /// <summary>
        /// Settable BSTR, identifier 200, which starts a block of its own above WordId's 1.
        /// </summary>
        [DispId(200)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Settable double, identifier 201.
        /// </summary>
        [DispId(201)]
        double Confidence { get; [param: In] set; }
        /// <summary>
        /// Named PageNr, not PageIndex as elsewhere, so generic code keyed on PageIndex will not
        /// find it.
        /// </summary>
        [DispId(202)]
        int PageNr { get; [param: In] set; }
        /// <summary>
        /// Settable left edge, identifier 203.
        /// </summary>
        [DispId(203)]
        int Left { get; [param: In] set; }
        /// <summary>
        /// Settable top edge, identifier 204.
        /// </summary>
        [DispId(204)]
        int Top { get; [param: In] set; }
        /// <summary>
        /// Settable width, identifier 205.
        /// </summary>
        [DispId(205)]
        int Width { get; [param: In] set; }
        /// <summary>
        /// Settable height, identifier 206.
        /// </summary>
        [DispId(206)]
        int Height { get; [param: In] set; }
    }

    public partial class CscXDocKeywordClass
    {
        /// <summary>
        /// The class repeats identifiers 200 to 206.
        /// </summary>
        [DispId(200)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(201)]
        public virtual extern double Confidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Identifier 202, the same PageNr spelling as the interface.
        /// </summary>
        [DispId(202)]
        public virtual extern int PageNr { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
        [DispId(203)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
        [DispId(204)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
        [DispId(205)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
        [DispId(206)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    // Members that the designer (119) uses.
    public partial interface ICscResult
    {
        /// <summary>
        /// Returns the result as one BSTR of XML text, identifier 200, callable on any object that
        /// exposes ICscResult.
        /// </summary>
        [DispId(200)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SaveAsXmlString();
    }

    // Members that the code calls late-bound (an undeclared member of these dispatch interfaces): declared here, so
    // that the calls are bound early and reach the engine through its interface, typed as the callers use them.
    public partial interface ICscXDocument
    {
        /// <summary>
        /// Two [In] ints, a start index then a count. DeletePages(2, 3) sends 2 as StartIndex and 3
        /// as Count.
        /// </summary>
        [DispId(49)]
        void DeletePages([In] int StartIndex, [In] int Count);

        /// <summary>
        /// A file name, a file type, then two ints for the document position and the page within
        /// the file. Named arguments keep Index and PageInFile from being swapped.
        /// </summary>
        [DispId(50)]
        void InsertPage([In, MarshalAs(UnmanagedType.BStr)] string ImageFileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int Index, [In] int PageInFile);

        /// <summary>
        /// Old index then new index. MovePage(0, 4) sends 0 as OldIndex and 4 as NewIndex.
        /// </summary>
        [DispId(51)]
        void MovePage([In] int OldIndex, [In] int NewIndex);

        /// <summary>
        /// Document text as one BSTR.
        /// </summary>
        [DispId(52)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only bool, identifier 53, on the document.
        /// </summary>
        [DispId(53)]
        bool ValidateAllPerformed { get; }
    }

    public partial class CscXDocumentClass
    {
        /// <summary>
        /// Identifier 49; both ints go by value.
        /// </summary>
        [DispId(49), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void DeletePages([In] int StartIndex, [In] int Count);

        /// <summary>
        /// Identifier 50; the strings go as BSTRs.
        /// </summary>
        [DispId(50), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void InsertPage([In, MarshalAs(UnmanagedType.BStr)] string ImageFileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int Index, [In] int PageInFile);

        /// <summary>
        /// Identifier 51, matching the interface.
        /// </summary>
        [DispId(51), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void MovePage([In] int OldIndex, [In] int NewIndex);

        /// <summary>
        /// Identifier 52, read-only.
        /// </summary>
        [DispId(52)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Identifier 53, read-only.
        /// </summary>
        [DispId(53)]
        public virtual extern bool ValidateAllPerformed { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscXDocFields
    {
        /// <summary>
        /// Returns a VARIANT_BOOL for Name. Call it before ItemByName when a field may be absent.
        /// </summary>
        [DispId(15)]
        bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Name lookup returning CscXDocField, separate from the VARIANT-keyed indexer (identifier
        /// 0).
        /// </summary>
        [DispId(16)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocField ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial class CscXDocFieldsClass
    {
        /// <summary>
        /// Identifier 15, matching the interface.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Identifier 16, matching the interface.
        /// </summary>
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocField ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
