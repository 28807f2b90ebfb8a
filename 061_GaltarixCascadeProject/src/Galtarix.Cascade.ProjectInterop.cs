/*
 * Declares a creatable COM class whose members are all extern calls. The runtime forwards each
 * call to the native project object registered under the class GUID, so `new CscProjectClass()`
 * activates that object and no managed code runs in any method. ClassInterfaceType.None stops the
 * runtime from generating a class interface, so callers reach members through ICscProject and
 * CscProject. Native notifications are subscribed through _ICscProjectEvents_Event, whose source
 * interface is named in ComSourceInterfaces as a NUL-separated list that ends in two NULs. Each
 * MarshalAs attribute and DispId fixes what the native side receives, so a signature edit here
 * changes the wire contract for every caller. Get_ and set_ members that share a DispId and carry
 * SpecialName form one indexed property, and the many RaiseEvent members come mostly in Before and
 * After pairs.
 */
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("1050A40F-98D2-41D3-9AA3-4FD598D460FA")]
    [System.Runtime.InteropServices.ComSourceInterfaces("Galtarix.Cascade.Project._ICscProjectEvents\0\0")]
    public partial class CscProjectClass : ICscProject, CscProject, _ICscProjectEvents_Event {
        /// <summary>
        /// Both names are marshalled as BSTRs that the marshaller allocates before the call and
        /// frees after it. The returned class object arrives as an interface pointer wrapped in a
        /// runtime callable wrapper, which keeps the native object referenced until the wrapper is
        /// released or collected. DispId 1 is the number late-bound callers, such as `dynamic` or
        /// script hosts going through IDispatch, use to reach this member. It must therefore equal
        /// the native dispatch identifier. Argument order is child name first, then parent name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscClass AddClass(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ParentClassName);

        /// <summary>
        /// SpecialName marks this as the get accessor of an indexed property keyed by an int. It
        /// has no set_ partner in this class, so the property is read-only from managed code. The
        /// wrapper returned for a given native object is reused by the runtime when the same COM
        /// identity comes back again.
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.SpecialName]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscClass get_ClassByID(int ClassID);

        /// <summary>
        /// The class is addressed by name only. A CscClass wrapper obtained earlier from AddClass
        /// or get_ClassByID is not released by this call on the managed side.
        /// Marshal.ReleaseComObject or garbage collection does that.
        /// </summary>
        [System.Runtime.InteropServices.DispId(7)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteClass([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);

        /// <summary>
        /// Old and new names are both plain strings, so swapping the two arguments still compiles.
        /// Keep OldName first and NewName second at every call site.
        /// </summary>
        [System.Runtime.InteropServices.DispId(8)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RenameClass(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string OldName, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// The method takes and returns nothing, so its only visible outcome is normal return or an
        /// exception. Because the member is not marked PreserveSig, a failing HRESULT from the
        /// native side is turned into a COMException or a mapped .NET exception at this call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(9)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// The file name crosses as a BSTR exactly as given. Nothing on the managed side checks or
        /// normalises the path, and an error reported by the native write surfaces as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispId(10)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Save([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Takes a raw path, like Save. Reading a project from XML text already in memory goes
        /// through LoadFromString instead, and this method is not involved there.
        /// </summary>
        [System.Runtime.InteropServices.DispId(11)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Load([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// The parameter named Type is a string, not System.Type. Both arguments are positional
        /// BSTRs: Type comes first and Name second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(12)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddView(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Type, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);

        /// <summary>
        /// A null reference is marshalled as a null BSTR, while "" becomes an allocated zero-length
        /// BSTR. Null and the empty string therefore reach the native side as different values, and
        /// this holds for every BSTR parameter in the class.
        /// </summary>
        [System.Runtime.InteropServices.DispId(13)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteView([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Same argument rule as RenameClass: old name first, new name second, and the compiler
        /// cannot catch a swap.
        /// </summary>
        [System.Runtime.InteropServices.DispId(14)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RenameView(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string OldName, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// pCache carries [Optional] with no default, while bRecursive after it has one. C# accepts
        /// this, and a caller who omits both gets null for pCache and false for bRecursive. To set
        /// only the flag, name it: `ClassifyNode(node, bRecursive: true)`. In COM interop a bool
        /// travels as a VARIANT_BOOL by default, so true arrives as -1 and false as 0.
        /// </summary>
        [System.Runtime.InteropServices.DispId(15)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClassifyNode(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscDocNode pDocNode, 
            [System.Runtime.InteropServices.Optional()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscCache pCache, 
            bool bRecursive = false);

        /// <summary>
        /// A caller may pass only pAddTrainset; the other two arguments then take the defaults. The
        /// default Viewname string is compiled into each call site, so changing it here affects
        /// only callers that are recompiled against this declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispId(16)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Retrain(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscDocNode pAddTrainset, 
            [System.Runtime.InteropServices.Optional()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscDocNode pRemoveTrainset, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Viewname = "");

        /// <summary>
        /// Same trailing Viewname default as Retrain, with a single training node and no second
        /// node argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(17)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void TrainNode(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscDocNode pTrainset, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Viewname = "");

        /// <summary>
        /// The C# compiler checks the argument against CscFileDocSet. At call time the marshaller
        /// passes that interface pointer of the wrapped object, so a runtime callable wrapper for a
        /// native object is handed over without copying the data behind it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(20)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void TrainDocSet(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscFileDocSet pTrainset, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Viewname = "");

        /// <summary>
        /// Takes only a document set, with no cache or recursion switch as in ClassifyNode.
        /// ClassifyNodeWithClassifier accepts the same ICscDocumentSet type and adds a classifier
        /// name string.
        /// </summary>
        [System.Runtime.InteropServices.DispId(25)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClassifyDocSet([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscDocumentSet pDocumentSet);

        /// <summary>
        /// When the container passed in is a managed object, the runtime builds a COM callable
        /// wrapper for it. That wrapper lets native code call back into the object and keeps it
        /// reachable while native code holds a reference.
        /// </summary>
        [System.Runtime.InteropServices.DispId(33)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DisplayProjectPPG([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscPPGContainer pPPGContainer);

        /// <summary>
        /// Argument order here is view name, then container. DisplayViewProperties reverses this:
        /// it takes the container first and a view object instead of a name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(35)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DisplayViewPPG(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Viewname, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscPPGContainer pPPGContainer);

        /// <summary>
        /// Together with set_ViewLearnsetPath it forms one indexed property under DispId 37. The
        /// getter's BSTR result is converted to a managed string and the native copy is freed.
        /// Late-bound callers tell get from put by the invoke flags, not by the identifier, so both
        /// halves must keep the same DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispId(37)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_ViewLearnsetPath([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Follows the property-put convention: the int key comes first and the new value, pVal,
        /// comes last. Both parameters are [In], so nothing the native side writes flows back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(37)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void set_ViewLearnsetPath(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);

        /// <summary>
        /// Getter of the DispId 38 indexed property. The key is an int and the value is a BSTR, the
        /// same shape as the DispId 37 and DispId 40 pairs.
        /// </summary>
        [System.Runtime.InteropServices.DispId(38)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_ViewLearnsetSharedView([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Setter half of DispId 38, with the key first and the value last.
        /// </summary>
        [System.Runtime.InteropServices.DispId(38)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void set_ViewLearnsetSharedView(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);

        /// <summary>
        /// Unlike its string-valued neighbours, the return carries no MarshalAs attribute, so the
        /// default marshalling for CscViewLearnsetManagement applies.
        /// </summary>
        [System.Runtime.InteropServices.DispId(39)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscViewLearnsetManagement get_ViewLearnsetManagement([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Setter of DispId 39. pVal also has no MarshalAs attribute, and [In] marks it as input
        /// only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(39)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void set_ViewLearnsetManagement(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()] CscViewLearnsetManagement pVal);

        /// <summary>
        /// Getter of the DispId 40 indexed property: int key in, BSTR out.
        /// </summary>
        [System.Runtime.InteropServices.DispId(40)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_ViewFDSXmlPath([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Setter of DispId 40, with the int key first and the string value last.
        /// </summary>
        [System.Runtime.InteropServices.DispId(40)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void set_ViewFDSXmlPath(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);

        /// <summary>
        /// pScriptEngine is marshalled as an IDispatch pointer, so the object must be dispatchable.
        /// A managed object gets a COM callable wrapper that exposes IDispatch. hwndParent is
        /// declared as a plain 32-bit int, so a window handle held as IntPtr has to be converted to
        /// int by the caller before the call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(42)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void InitScriptEngine(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pScriptEngine, 
            [System.Runtime.InteropServices.In()] int hwndParent);

        /// <summary>
        /// Takes no arguments, so it acts only on the state held by the native object behind this
        /// wrapper.
        /// </summary>
        [System.Runtime.InteropServices.DispId(43)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeinitScriptEngine();

        /// <summary>
        /// The class is named by a BSTR here, whereas UnloadScript takes a CscClass interface
        /// pointer instead of a name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(44)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ShowScriptWindow([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);

        /// <summary>
        /// Parameterless, unlike ShowScriptWindow, which names a class.
        /// </summary>
        [System.Runtime.InteropServices.DispId(45)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void HideScriptWindow();

        /// <summary>
        /// [In] on an interface parameter states only the direction of the pointer. The callee can
        /// still change the document through that pointer, and such changes are visible through the
        /// caller's wrapper because both refer to the same native object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(46)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClassifyXDoc([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// FHidden hides this entry from object browsers and IntelliSense that read the type
        /// library. It stays callable from code, whether early bound through the interfaces or late
        /// bound through its DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispId(47)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void UnloadScript([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscClass pClass);

        /// <summary>
        /// Read-only indexed accessor under DispId 59, keyed by Index rather than by the ID that
        /// get_ClassByID takes. Both keys travel as plain 32-bit ints, so nothing in the signature
        /// stops an ID being passed where an index is expected.
        /// </summary>
        [System.Runtime.InteropServices.DispId(59)]
        [System.Runtime.CompilerServices.SpecialName]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscClass get_ClassByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Argument order follows AddClass: the class being moved first, then the new parent's
        /// name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(61)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void MoveClass(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewParentName);

        /// <summary>
        /// DestinationPath crosses as a raw BSTR, as in Save, with no managed-side path handling.
        /// </summary>
        [System.Runtime.InteropServices.DispId(62)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Copy([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DestinationPath);

        /// <summary>
        /// Each sample-document operation exists twice: this form keyed by ClassName, and a form
        /// with the suffix 2 that adds a FilePrefix BSTR, for example `GetSampleDocCount("A")`
        /// versus `GetSampleDocCount2("A", prefix)`. The count is the native method's retval
        /// parameter, which the runtime returns after checking the HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispId(63)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetSampleDocCount([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);

        /// <summary>
        /// Argument order is class name, then document. AddSampleDoc2 keeps that order and appends
        /// FilePrefix last.
        /// </summary>
        [System.Runtime.InteropServices.DispId(64)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddSampleDoc(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// The result is wrapped as CscXDocument. If the native side returns an object the runtime
        /// already wraps, the existing wrapper is reused rather than a second one created.
        /// </summary>
        [System.Runtime.InteropServices.DispId(65)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscXDocument GetSampleDoc(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()] int DocIndex);

        /// <summary>
        /// Keyed by class name only. ClearAllSampleDocs has exactly the same single-string
        /// signature, so choosing the wrong one of the two is not caught by the compiler.
        /// </summary>
        [System.Runtime.InteropServices.DispId(66)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearSampleDocs([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);

        /// <summary>
        /// The index is the second argument, after ClassName. RemoveSampleDoc2 keeps it second and
        /// adds FilePrefix after it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(68)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveSampleDoc(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Both strings are positional BSTRs, ClassName first and FilePrefix second. The count
        /// comes back as the return value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(71)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetSampleDocCount2(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePrefix);

        /// <summary>
        /// Same order as AddSampleDoc with FilePrefix appended as the third argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(72)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddSampleDoc2(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePrefix);

        /// <summary>
        /// DocIndex sits between the two strings, so the call shape is class name, index, prefix.
        /// </summary>
        [System.Runtime.InteropServices.DispId(73)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscXDocument GetSampleDoc2(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()] int DocIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePrefix);

        /// <summary>
        /// Two-string form of ClearSampleDocs. A reversed pair of strings compiles unnoticed.
        /// </summary>
        [System.Runtime.InteropServices.DispId(74)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearSampleDocs2(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePrefix);

        /// <summary>
        /// Index second, FilePrefix third, matching GetSampleDoc2.
        /// </summary>
        [System.Runtime.InteropServices.DispId(75)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveSampleDoc2(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName, 
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePrefix);

        /// <summary>
        /// Same signature as ClearSampleDocs: one class-name BSTR and no result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(76)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearAllSampleDocs([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);

        /// <summary>
        /// Receives the document as an interface pointer and returns nothing. Any outcome therefore
        /// has to be read afterwards from the document or from this project object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(81)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SeparatePages([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// The bool result and pErrorMessage both come from the native side. Because the string is
        /// out, C# needs no initial value for it. A null BSTR written by the native side arrives as
        /// null, so read both values after the call before using the message.
        /// </summary>
        [System.Runtime.InteropServices.DispId(84)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateDefinition([System.Runtime.InteropServices.Out()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pErrorMessage);

        /// <summary>
        /// Returns a CscProjectWarning wrapper for the given int. GetWarningCount supplies the
        /// count through a separate native call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(91)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscProjectWarning GetWarning([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Parameterless count returned as the method's int result, converted from the native
        /// retval parameter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(92)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetWarningCount();

        /// <summary>
        /// Int count with no arguments. GetOCRError and DeleteOCRError take an int Index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(93)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetOCRErrorCount();

        /// <summary>
        /// Index is the last parameter here, after the two strings, unlike most index-taking
        /// members. pErrorChar is out and needs no initial value. pReplaceChar is ref, so C#
        /// requires it to be assigned first; that value is sent in, and whatever the native side
        /// leaves replaces it. Example: `string r = null; p.GetOCRError(out var e, ref r, 0);`.
        /// </summary>
        [System.Runtime.InteropServices.DispId(94)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GetOCRError(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pErrorChar, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pReplaceChar, 
            [System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Takes only the int index, the same key that GetOCRError receives as its last argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(95)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteOCRError([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Both values are BSTRs of any length. Nothing on the managed side limits them to one
        /// character despite the Char in their names. ErrorChar comes first and ReplaceChar second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(96)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddOCRError(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ErrorChar, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ReplaceChar);

        /// <summary>
        /// One BSTR in and nothing out. Unlike SetWritePassword, there is no old-value argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(102)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetReadPassword([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Password);

        /// <summary>
        /// Old value first, new value second. Both are plain strings, so a swapped call compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispId(103)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetWritePassword(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string OldPassword, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewPassword);

        /// <summary>
        /// The two flags go positionally, bRemove then bReplace, each as a VARIANT_BOOL. The ById
        /// form below takes the same flags with an ID key instead of an index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(106)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RecogProfilesRemoveItem(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()] bool bRemove, 
            [System.Runtime.InteropServices.In()] bool bReplace);

        /// <summary>
        /// Same flags as RecogProfilesRemoveItem, keyed by an int ID. The two keys share a type, so
        /// choosing the wrong method still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispId(107)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RecogProfilesRemoveItemById(
            [System.Runtime.InteropServices.In()] int ID, 
            [System.Runtime.InteropServices.In()] bool bRemove, 
            [System.Runtime.InteropServices.In()] bool bReplace);

        /// <summary>
        /// Single BSTR input with no result. GetDongleSerialNumber reads the value back as a BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(111)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetDongleSerialNumber([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SerialNumber);

        /// <summary>
        /// The marshaller converts the returned BSTR to a managed string and frees the native copy.
        /// </summary>
        [System.Runtime.InteropServices.DispId(112)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetDongleSerialNumber();

        /// <summary>
        /// Int in and bool out, where the bool is converted from the VARIANT_BOOL retval.
        /// </summary>
        [System.Runtime.InteropServices.DispId(115)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool IsFeatureIDPreAllowed([System.Runtime.InteropServices.In()] int ID);

        /// <summary>
        /// Two out bools carry results back. C# needs no initial values for them, and they hold the
        /// native values after the call. RotationBy and Rotation are enums passed by value as their
        /// underlying integers. Unlike most RaiseEvent members, this one is not hidden from
        /// type-library browsers.
        /// </summary>
        [System.Runtime.InteropServices.DispId(117)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventRotateXDocPage(
            [System.Runtime.InteropServices.In()] CscAutoRotation RotationBy, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc, 
            [System.Runtime.InteropServices.In()] int PageNr, 
            [System.Runtime.InteropServices.In()] CscXDocRotationTypeEnum Rotation, 
            out bool bCancel, 
            out bool bRotatedOnDisk);

        /// <summary>
        /// Read-only accessor keyed by a name string. get_FolderByLevel returns the same
        /// CscFolderDef type keyed by an int level.
        /// </summary>
        [System.Runtime.InteropServices.DispId(120)]
        [System.Runtime.CompilerServices.SpecialName]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscFolderDef get_FolderByName([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FolderName);

        /// <summary>
        /// sClassname and bCancel are ref, so the caller supplies starting values and reads the
        /// possibly changed values after the call. For example, set bCancel to false, call, then
        /// test bCancel and use the returned sClassname.
        /// </summary>
        [System.Runtime.InteropServices.DispId(121)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeSplitDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDoc, 
            [System.Runtime.InteropServices.In()] int PageIndex, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string sClassname, 
            ref bool bCancel);

        /// <summary>
        /// The After form carries only inputs, the two resulting document infos, and returns
        /// nothing, so no value flows back to the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispId(122)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterSplitDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pFirstXDoc, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSecondXDoc);

        /// <summary>
        /// The folder variant carries a DocumentIndex and only the bCancel flag by reference. No
        /// class name comes back here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(123)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeSplitFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcFolder, 
            [System.Runtime.InteropServices.In()] int DocumentIndex, 
            ref bool bCancel);

        /// <summary>
        /// Two folder wrappers in and nothing back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(124)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterSplitFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFirstFolder, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSecondFolder);

        /// <summary>
        /// Both documents go in as interface pointers, and only bCancel returns a value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(125)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeMergeDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pFirstDocument, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSecondDocument, 
            ref bool bCancel);

        /// <summary>
        /// MergedPageIndex is an input int alongside the merged document info. Nothing flows back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(126)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterMergeDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pMergedDocument, 
            [System.Runtime.InteropServices.In()] int MergedPageIndex);

        /// <summary>
        /// Same shape as RaiseEventBeforeMergeDocument, with CscXFolder in place of CscXDocInfo.
        /// </summary>
        [System.Runtime.InteropServices.DispId(127)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeMergeFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFirstFolder, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSecondFolder, 
            ref bool bCancel);

        /// <summary>
        /// The merged folder and an input int index, with no result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(128)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterMergeFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pMergedFolder, 
            [System.Runtime.InteropServices.In()] int MergedDocumentIndex);

        /// <summary>
        /// The document, the page index, and bCancel by reference.
        /// </summary>
        [System.Runtime.InteropServices.DispId(129)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeDeletePage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDoc, 
            [System.Runtime.InteropServices.In()] int PageIndex, 
            ref bool bCancel);

        /// <summary>
        /// DeletedPageIndex is input only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(130)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterDeletePage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDoc, 
            [System.Runtime.InteropServices.In()] int DeletedPageIndex);

        /// <summary>
        /// Takes the document info. RaiseEventAfterDeleteDocument instead takes a parent CscXFolder
        /// and an index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(131)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeDeleteDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDoc, 
            ref bool bCancel);

        /// <summary>
        /// Parent folder plus the removed document's index, both inputs.
        /// </summary>
        [System.Runtime.InteropServices.DispId(132)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterDeleteDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pParentFolder, 
            [System.Runtime.InteropServices.In()] int DeletedDocumentIndex);

        /// <summary>
        /// Only the folder and bCancel.
        /// </summary>
        [System.Runtime.InteropServices.DispId(133)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeDeleteFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFolder, 
            ref bool bCancel);

        /// <summary>
        /// Parent folder and index as inputs, mirroring RaiseEventAfterDeleteDocument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(134)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterDeleteFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pParentFolder, 
            [System.Runtime.InteropServices.In()] int DeletedFolderIndex);

        /// <summary>
        /// The moved folder comes first, then the target parent and index, then the source parent
        /// and index, then bCancel. All three folders share a type and both indexes are ints, so a
        /// swapped argument compiles. The After form keeps the same order without the flag.
        /// </summary>
        [System.Runtime.InteropServices.DispId(135)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeMoveFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFolder, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pTargetParentFolder, 
            [System.Runtime.InteropServices.In()] int TargetFolderIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcParentFolder, 
            [System.Runtime.InteropServices.In()] int SrcFolderIndex, 
            ref bool bCancel);

        /// <summary>
        /// Same five inputs in the same target-then-source order as the Before form, and no flag.
        /// </summary>
        [System.Runtime.InteropServices.DispId(136)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterMoveFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFolder, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pTargetParentFolder, 
            [System.Runtime.InteropServices.In()] int TargetFolderIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcParentFolder, 
            [System.Runtime.InteropServices.In()] int SrcFolderIndex);

        /// <summary>
        /// Same target-then-source layout as RaiseEventBeforeMoveFolder, with a document info as
        /// the first argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(137)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeMoveDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pTargetXFolder, 
            [System.Runtime.InteropServices.In()] int TargetDocIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcXFolder, 
            [System.Runtime.InteropServices.In()] int SrcDocIndex, 
            ref bool bCancel);

        /// <summary>
        /// Parameter names differ from the Before form (pXDoc, pTargetFolder, pSrcFolder). This
        /// matters only to callers who pass named arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispId(138)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterMoveDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDoc, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pTargetFolder, 
            [System.Runtime.InteropServices.In()] int TargetDocIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcFolder, 
            [System.Runtime.InteropServices.In()] int SrcDocIndex);

        /// <summary>
        /// The target document and page index come first, then the source document and page index.
        /// Both infos share a type, so a swapped argument is not caught.
        /// </summary>
        [System.Runtime.InteropServices.DispId(139)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeMovePage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, 
            [System.Runtime.InteropServices.In()] int TargetPageIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.In()] int SrcPageIndex, 
            ref bool bCancel);

        /// <summary>
        /// Same four inputs in the same order, without bCancel.
        /// </summary>
        [System.Runtime.InteropServices.DispId(140)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterMovePage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, 
            [System.Runtime.InteropServices.In()] int TargetPageIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.In()] int SrcPageIndex);

        /// <summary>
        /// Like RaiseEventBeforeSplitDocument, it returns both a possibly changed class name and a
        /// cancel flag through ref parameters. TotalPageCount is input only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(141)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCreateDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDoc, 
            [System.Runtime.InteropServices.In()] int TotalPageCount, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string sClassname, 
            ref bool bCancel);

        /// <summary>
        /// Single document info input.
        /// </summary>
        [System.Runtime.InteropServices.DispId(142)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterCreateDocument([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDoc);

        /// <summary>
        /// TotalDocumentCount is input, and only bCancel comes back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(143)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCreateFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pNewFolder, 
            [System.Runtime.InteropServices.In()] int TotalDocumentCount, 
            ref bool bCancel);

        /// <summary>
        /// Single folder input.
        /// </summary>
        [System.Runtime.InteropServices.DispId(144)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterCreateFolder([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pNewFolder);

        /// <summary>
        /// No page index is passed here. The After form adds PageIndex.
        /// </summary>
        [System.Runtime.InteropServices.DispId(145)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeAddPage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            ref bool bCancel);

        /// <summary>
        /// Document info plus the int index of the page concerned.
        /// </summary>
        [System.Runtime.InteropServices.DispId(146)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterAddPage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.In()] int PageIndex);

        /// <summary>
        /// Carries no document or folder object. The class-name string comes first by ref, then the
        /// input TotalPageCount, then bCancel by ref.
        /// </summary>
        [System.Runtime.InteropServices.DispId(147)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeAddDocument(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string sClassname, 
            [System.Runtime.InteropServices.In()] int TotalPageCount, 
            ref bool bCancel);

        /// <summary>
        /// Single document info input.
        /// </summary>
        [System.Runtime.InteropServices.DispId(148)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterAddDocument([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo);

        /// <summary>
        /// Source document info as input, then class name and cancel flag by reference.
        /// </summary>
        [System.Runtime.InteropServices.DispId(149)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCopyDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string sClassname, 
            ref bool bCancel);

        /// <summary>
        /// The new document info comes first and the source second, both inputs.
        /// </summary>
        [System.Runtime.InteropServices.DispId(150)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterCopyDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo);

        /// <summary>
        /// New document and index first, then source document and index, then bCancel.
        /// </summary>
        [System.Runtime.InteropServices.DispId(151)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCreateDocumentMovingPage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, 
            [System.Runtime.InteropServices.In()] int NewPageIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.In()] int SrcPageIndex, 
            ref bool bCancel);

        /// <summary>
        /// Same parameter shape as RaiseEventBeforeMoveDocument, so the two can be mixed up without
        /// a compiler error.
        /// </summary>
        [System.Runtime.InteropServices.DispId(152)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCreateFolderMovingDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pTargetXFolder, 
            [System.Runtime.InteropServices.In()] int TargetDocIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcXFolder, 
            [System.Runtime.InteropServices.In()] int SrcDocIndex, 
            ref bool bCancel);

        /// <summary>
        /// Rotation goes in by value as the enum's integer. Unlike RaiseEventRotateXDocPage, only
        /// bCancel flows back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(153)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeRotatePage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.In()] int RotatedPageIndex, 
            [System.Runtime.InteropServices.In()] CscXDocRotationTypeEnum Rotation, 
            ref bool bCancel);

        /// <summary>
        /// Same three inputs as the Before form, without a flag.
        /// </summary>
        [System.Runtime.InteropServices.DispId(154)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterRotatePage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.In()] int RotatedPageIndex, 
            [System.Runtime.InteropServices.In()] CscXDocRotationTypeEnum Rotation);

        /// <summary>
        /// Here the ref flag is named bDisableMenuItem instead of bCancel, and it flows both ways
        /// in the same manner. DocIndex and PageIndex are both plain ints, so their order is not
        /// checked.
        /// </summary>
        [System.Runtime.InteropServices.DispId(155)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCustomMenuDropDown(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string MenuName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXFolder, 
            [System.Runtime.InteropServices.In()] int DocIndex, 
            [System.Runtime.InteropServices.In()] int PageIndex, 
            ref bool bDisableMenuItem);

        /// <summary>
        /// bDocSelected is an input VARIANT_BOOL while bMustRefreshUI is ref, so only the latter
        /// can come back changed. Initialise it before the call and read it afterwards.
        /// </summary>
        [System.Runtime.InteropServices.DispId(156)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventCustomMenuClicked(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string MenuName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXFolder, 
            [System.Runtime.InteropServices.In()] int DocIndex, 
            [System.Runtime.InteropServices.In()] int PageIndex, 
            [System.Runtime.InteropServices.In()] bool bDocSelected, 
            ref bool bMustRefreshUI);

        /// <summary>
        /// Target document and page first, then source document and page, then bCancel, the same
        /// layout as RaiseEventBeforeMovePage.
        /// </summary>
        [System.Runtime.InteropServices.DispId(157)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCopyPage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, 
            [System.Runtime.InteropServices.In()] int TargetPageIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.In()] int SrcPageIndex, 
            ref bool bCancel);

        /// <summary>
        /// Same four inputs as the Before form, with no flag.
        /// </summary>
        [System.Runtime.InteropServices.DispId(158)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterCopyPage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, 
            [System.Runtime.InteropServices.In()] int TargetPageIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.In()] int SrcPageIndex);

        /// <summary>
        /// Parameterless int result. get_FolderByLevel takes an int Level argument.
        /// </summary>
        [System.Runtime.InteropServices.DispId(160)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetMaxFolderLevel();

        /// <summary>
        /// Read-only accessor keyed by an int level, returning a CscFolderDef wrapper.
        /// </summary>
        [System.Runtime.InteropServices.DispId(161)]
        [System.Runtime.CompilerServices.SpecialName]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscFolderDef get_FolderByLevel([System.Runtime.InteropServices.In()] int Level);

        /// <summary>
        /// Old name first, new name second, both [In] BSTRs.
        /// </summary>
        [System.Runtime.InteropServices.DispId(162)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RenameFolder(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string OldName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// The folder is named by a BSTR, in the same way ShowScriptWindow names a class.
        /// </summary>
        [System.Runtime.InteropServices.DispId(163)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ShowFolderScriptWindow(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FolderName);

        /// <summary>
        /// Takes the root folder as an interface pointer and returns nothing. Changes, if any, are
        /// seen through that folder object afterwards.
        /// </summary>
        [System.Runtime.InteropServices.DispId(164)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void PerformAutoFoldering(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pRootFolder);

        /// <summary>
        /// Same single root-folder input as PerformAutoFoldering, with no result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(165)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFolderFieldsRecursive(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pRootFolder);

        /// <summary>
        /// Three outputs from one int input: a name as an out BSTR and two out bools. The native
        /// side writes all three, so no initial values are needed, and a null BSTR comes back as
        /// null.
        /// </summary>
        [System.Runtime.InteropServices.DispId(167)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GetClassByScriptSheet(
            [System.Runtime.InteropServices.In()] int SheetIndex, 
            [System.Runtime.InteropServices.Out()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pName, 
            out bool pIsClass, 
            out bool pIsEmpty);

        /// <summary>
        /// The bool result arrives as the return value. bClearInvalidData is an input flag and
        /// returns nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispId(168)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool IsDocumentValidForThisProject(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc, 
            [System.Runtime.InteropServices.In()] bool bClearInvalidData);

        /// <summary>
        /// Not hidden from type-library browsers, unlike most RaiseEvent members. It takes only the
        /// root folder.
        /// </summary>
        [System.Runtime.InteropServices.DispId(176)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBatchOpen([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder);

        /// <summary>
        /// CloseMode is an enum passed by value. RaiseEventBatchInteractiveClosing takes the same
        /// two inputs and adds values that come back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(177)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBatchClose(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder, 
            [System.Runtime.InteropServices.In()] CscBatchCloseMode CloseMode);

        /// <summary>
        /// Hidden int setter with no result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(190)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void SetScriptExecutionInstance([System.Runtime.InteropServices.In()] int NewInstanceID);

        /// <summary>
        /// Int setter with no result. Unlike SetScriptExecutionInstance, it is not hidden.
        /// </summary>
        [System.Runtime.InteropServices.DispId(192)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetFolderValidationInstance([System.Runtime.InteropServices.In()] int InstanceID);

        /// <summary>
        /// NewClassname is ref, so the caller's string can be replaced by the native side along
        /// with bCancel.
        /// </summary>
        [System.Runtime.InteropServices.DispId(193)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeChangeClass(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string NewClassname, 
            ref bool bCancel);

        /// <summary>
        /// The earlier class name is passed as an input BSTR, and nothing comes back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(194)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterChangeClass(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string OldClassname);

        /// <summary>
        /// SuggestedClassname is input only, so unlike RaiseEventBeforeChangeClass no class name
        /// flows back; only bCancel does.
        /// </summary>
        [System.Runtime.InteropServices.DispId(195)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeConfirmClass(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SuggestedClassname, 
            ref bool bCancel);

        /// <summary>
        /// Single document info input.
        /// </summary>
        [System.Runtime.InteropServices.DispId(196)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterConfirmClass([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo);

        /// <summary>
        /// Just the document info and bCancel by reference.
        /// </summary>
        [System.Runtime.InteropServices.DispId(197)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeOverrideDocumentProblem(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            ref bool bCancel);

        /// <summary>
        /// Same shape as RaiseEventBeforeOverrideDocumentProblem.
        /// </summary>
        [System.Runtime.InteropServices.DispId(198)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeRestoreDocumentProblem(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, 
            ref bool bCancel);

        /// <summary>
        /// Folder counterpart taking a CscXFolder and bCancel.
        /// </summary>
        [System.Runtime.InteropServices.DispId(199)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeOverrideFolderProblem(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFolder, 
            ref bool bCancel);

        /// <summary>
        /// Same shape as RaiseEventBeforeOverrideFolderProblem.
        /// </summary>
        [System.Runtime.InteropServices.DispId(200)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeRestoreFolderProblem(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFolder, 
            ref bool bCancel);

        /// <summary>
        /// Takes one flag, unlike RecogProfilesRemoveItem, which also takes bReplace.
        /// </summary>
        [System.Runtime.InteropServices.DispId(202)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ImageCleanupProfilesRemoveItem(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()] bool bRemove);

        /// <summary>
        /// ID-keyed form with the same single flag.
        /// </summary>
        [System.Runtime.InteropServices.DispId(203)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ImageCleanupProfilesRemoveItemById(
            [System.Runtime.InteropServices.In()] int ID, 
            [System.Runtime.InteropServices.In()] bool bRemove);

        /// <summary>
        /// Read-only accessor with two int keys, ClassID first and locatorIndex second, returning a
        /// BSTR. Both keys are ints, so their order is not checked.
        /// </summary>
        [System.Runtime.InteropServices.DispId(217)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_UATBaseName(
            [System.Runtime.InteropServices.In()] int ClassID, 
            [System.Runtime.InteropServices.In()] int locatorIndex);

        /// <summary>
        /// Single root-folder input.
        /// </summary>
        [System.Runtime.InteropServices.DispId(218)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventApplicationInitializeBatch(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder);

        /// <summary>
        /// Takes no arguments. With RaiseEventApplicationDeinitializeScript, it is one of only two
        /// parameterless RaiseEvent members.
        /// </summary>
        [System.Runtime.InteropServices.DispId(224)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventApplicationInitializeScript();

        /// <summary>
        /// Parameterless, like RaiseEventApplicationInitializeScript.
        /// </summary>
        [System.Runtime.InteropServices.DispId(225)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventApplicationDeinitializeScript();

        /// <summary>
        /// The language is given as a string ID, not an int.
        /// </summary>
        [System.Runtime.InteropServices.DispId(226)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void SetApplicationUILanguage(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LangID);

        /// <summary>
        /// Takes a CscFolderDef interface rather than a folder name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(228)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void UnloadFolderScript([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscFolderDef pFolderInt);

        /// <summary>
        /// Returns void, so whatever it finds is not reported through the signature. Only an error
        /// HRESULT would surface, as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispId(230)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ValidateBatch([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder);

        /// <summary>
        /// Int license ID first, password BSTR second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(231)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void Protect(
            [System.Runtime.InteropServices.In()] int LicenseID, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Password);

        /// <summary>
        /// Same signature and argument order as Protect.
        /// </summary>
        [System.Runtime.InteropServices.DispId(232)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void Unprotect(
            [System.Runtime.InteropServices.In()] int LicenseID, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Password);

        /// <summary>
        /// Int count. GetProtectedLicense takes an int Index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(233)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetProtectedLicensesCount();

        /// <summary>
        /// Returns an int, the same type that Protect and Unprotect take as LicenseID.
        /// </summary>
        [System.Runtime.InteropServices.DispId(234)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetProtectedLicense([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Document wrapper plus the int annotation index, with no result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(235)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAnnotationSaved(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc, 
            [System.Runtime.InteropServices.In()] int AnnIndex);

        /// <summary>
        /// Same shape as RaiseEventAnnotationSaved.
        /// </summary>
        [System.Runtime.InteropServices.DispId(236)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAnnotationCreated(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocument pXDoc, 
            [System.Runtime.InteropServices.In()] int AnnIndex);

        /// <summary>
        /// String language ID in and nothing out.
        /// </summary>
        [System.Runtime.InteropServices.DispId(241)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddLanguage([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID);

        /// <summary>
        /// Same single-string signature as AddLanguage.
        /// </summary>
        [System.Runtime.InteropServices.DispId(242)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteLanguage([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID);

        /// <summary>
        /// The index is an int and the result is a BSTR converted to a managed string.
        /// </summary>
        [System.Runtime.InteropServices.DispId(243)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetLanguage([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Exposed as a read-only indexed property keyed by a string rather than as a plain method.
        /// It returns a bool converted from VARIANT_BOOL.
        /// </summary>
        [System.Runtime.InteropServices.DispId(244)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool get_LanguageExists([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID);

        /// <summary>
        /// Parameterless.
        /// </summary>
        [System.Runtime.InteropServices.DispId(246)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearLanguages();

        /// <summary>
        /// Parameterless, with no result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(247)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void LoadAllLocalizations();

        /// <summary>
        /// Two language IDs, LanguageID first and UsedLanguageID second. Both are strings, so a
        /// swap compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispId(248)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ExportLocalizations(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string UsedLanguageID);

        /// <summary>
        /// Single language ID.
        /// </summary>
        [System.Runtime.InteropServices.DispId(249)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearLocalizations([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID);

        /// <summary>
        /// One-argument form, taking only LanguageID.
        /// </summary>
        [System.Runtime.InteropServices.DispId(250)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ExportLocalizations2([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID);

        /// <summary>
        /// A language ID string in and a BSTR result out.
        /// </summary>
        [System.Runtime.InteropServices.DispId(251)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetExportedLanguage([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID);

        /// <summary>
        /// Three strings in the order Message, Header, Hints, then the type with a default compiled
        /// into callers. Three same-typed strings means a reordering compiles silently.
        /// </summary>
        [System.Runtime.InteropServices.DispId(256)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CreateProjectWarning(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Message, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Header, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Hints, 
            [System.Runtime.InteropServices.In()] CscProjectWarningType eWarningType = CscProjectWarningType.CscProjectWarningMisc);

        /// <summary>
        /// Project file name first, language ID second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(258)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void SaveLocalizationsTo(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ProjectFilename, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LanguageID);

        /// <summary>
        /// Benchmark paths and test-document paths each have matching get, set, remove, add and
        /// count members with identical shapes. Only the name tells the two lists apart, so a call
        /// against the wrong list compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispId(269)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetDocSetPathBenchmarksByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Index first, path second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(270)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetDocSetPathBenchmarksByIndex(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        /// <summary>
        /// Takes only the int index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(271)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveDocSetPathBenchmarksByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Path string only, with no index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(272)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddDocSetPathBenchmarks([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        /// <summary>
        /// Int count with no arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispId(273)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetDocSetPathBenchmarksCount();

        /// <summary>
        /// Test-document counterpart of GetDocSetPathBenchmarksByIndex.
        /// </summary>
        [System.Runtime.InteropServices.DispId(274)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetDocSetPathTestDocumentsByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Index first, path second, as for the benchmark list.
        /// </summary>
        [System.Runtime.InteropServices.DispId(275)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetDocSetPathTestDocumentsByIndex(
            [System.Runtime.InteropServices.In()] int Index, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        /// <summary>
        /// Takes only the int index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(276)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveDocSetPathTestDocumentsByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Path string only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(277)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddDocSetPathTestDocuments([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        /// <summary>
        /// Int count with no arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispId(278)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetDocSetPathTestDocumentsCount();

        /// <summary>
        /// Takes a CscTrainingSet. TrainContentClassifiers and TrainTDSPageClassifiers share this
        /// exact signature.
        /// </summary>
        [System.Runtime.InteropServices.DispId(284)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void TrainClassification([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscTrainingSet pTrainset);

        /// <summary>
        /// Returns an ICscView wrapper, or null if the native side returns a null pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispId(285)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern ICscView GetTopLevelLayoutClassifier();

        /// <summary>
        /// Same return shape as GetTopLevelLayoutClassifier.
        /// </summary>
        [System.Runtime.InteropServices.DispId(286)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern ICscView GetTopLevelContentClassifier();

        /// <summary>
        /// Same return shape as GetTopLevelLayoutClassifier.
        /// </summary>
        [System.Runtime.InteropServices.DispId(287)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern ICscView GetTopLevelInstructionClassifier();

        /// <summary>
        /// Parameterless create entry. The result is read through GetTopLevelLayoutClassifier.
        /// </summary>
        [System.Runtime.InteropServices.DispId(288)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CreateTopLevelLayoutClassifier();

        /// <summary>
        /// Parameterless create entry for the content getter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(289)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CreateTopLevelContentClassifier();

        /// <summary>
        /// Parameterless create entry for the instruction getter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(290)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CreateTopLevelInstructionClassifier();

        /// <summary>
        /// Parameterless. Managed wrappers returned earlier by the getter are not released by this
        /// call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(291)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteTopLevelLayoutClassifier();

        /// <summary>
        /// Parameterless delete entry.
        /// </summary>
        [System.Runtime.InteropServices.DispId(292)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteTopLevelContentClassifier();

        /// <summary>
        /// Parameterless delete entry.
        /// </summary>
        [System.Runtime.InteropServices.DispId(293)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteTopLevelInstructionClassifier();

        /// <summary>
        /// Container first, then the view as an interface pointer. DisplayViewPPG takes a view name
        /// and puts it first.
        /// </summary>
        [System.Runtime.InteropServices.DispId(296)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DisplayViewProperties(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscPPGContainer pPPGContainer, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscView pView);

        /// <summary>
        /// Returns an ICscView wrapper with no arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispId(298)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern ICscView GetTDSSettingsTemplate();

        /// <summary>
        /// Parameterless create entry for the template.
        /// </summary>
        [System.Runtime.InteropServices.DispId(299)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CreateTDSSettingsTemplate();

        /// <summary>
        /// Parameterless delete entry for the template.
        /// </summary>
        [System.Runtime.InteropServices.DispId(300)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteTDSSettingsTemplate();

        /// <summary>
        /// Document set first, classifier name second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(301)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClassifyNodeWithClassifier(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscDocumentSet pDocumentSet, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassifierName);

        /// <summary>
        /// Hidden and parameterless.
        /// </summary>
        [System.Runtime.InteropServices.DispId(305)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DumpViewSettings();

        /// <summary>
        /// bCancel is explicitly [In, Out] ref with VariantBool, the same marshalling a plain ref
        /// bool gets by default in COM interop. sMessage is an out BSTR that needs no initial
        /// value. Read both after the call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(314)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBatchInteractiveClosing(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder, 
            [System.Runtime.InteropServices.In()] CscBatchCloseMode CloseMode, 
            [System.Runtime.InteropServices.Out()]
            [System.Runtime.InteropServices.In()] 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)] ref bool bCancel, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string sMessage);

        /// <summary>
        /// Hidden single-string setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(316)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void SetActiveConfigurationSet([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewVal);

        /// <summary>
        /// The array crosses as a SAFEARRAY of BSTRs in both directions. The marshaller builds a
        /// SAFEARRAY from the managed array, and on return builds a new string[] from whatever
        /// SAFEARRAY the native side leaves, whose length may differ. A null array goes over as a
        /// null SAFEARRAY.
        /// </summary>
        [System.Runtime.InteropServices.DispId(318)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeSortDocuments(
            [System.Runtime.InteropServices.Out()]
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] ref string[] ppDocumentsSortOrder);

        /// <summary>
        /// Same CscTrainingSet signature as TrainClassification.
        /// </summary>
        [System.Runtime.InteropServices.DispId(321)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void TrainContentClassifiers([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscTrainingSet pTrainset);

        /// <summary>
        /// The enum argument is passed by value. RefreshClassifiers takes the same type.
        /// </summary>
        [System.Runtime.InteropServices.DispId(322)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void LoadClassifiers([System.Runtime.InteropServices.In()] CscClassifierLoadLocation loadLocation);

        /// <summary>
        /// Bool result with no arguments, converted from VARIANT_BOOL.
        /// </summary>
        [System.Runtime.InteropServices.DispId(324)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool IsClassifcationActive();

        /// <summary>
        /// Same enum argument as LoadClassifiers.
        /// </summary>
        [System.Runtime.InteropServices.DispId(325)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RefreshClassifiers([System.Runtime.InteropServices.In()] CscClassifierLoadLocation loadLocation);

        /// <summary>
        /// Takes the project as XML text in one BSTR rather than as a path.
        /// </summary>
        [System.Runtime.InteropServices.DispId(326)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void LoadFromString([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string projectXml);

        /// <summary>
        /// Returns the text form as a BSTR, which becomes a managed string.
        /// </summary>
        [System.Runtime.InteropServices.DispId(327)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern string SaveToString();

        /// <summary>
        /// Source document and page index as inputs, then class name and bCancel by reference.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(328)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventBeforeCopyPageToNewDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.In()] int SrcPageIndex, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string sClassname, 
            ref bool bCancel);

        /// <summary>
        /// Source document, source page index, then the new document info last.
        /// </summary>
        [System.Runtime.InteropServices.DispId(329)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void RaiseEventAfterCopyPageToNewDocument(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, 
            [System.Runtime.InteropServices.In()] int SrcPageIndex, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo);

        /// <summary>
        /// File name first, configuration set name second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(331)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void LoadConfiguration(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string configSetName);

        /// <summary>
        /// Hidden and parameterless.
        /// </summary>
        [System.Runtime.InteropServices.DispId(332)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RefreshScripts();

        /// <summary>
        /// Two BSTRs, key first and password second. ValidateProtectedProjectPassword takes the
        /// same pair and returns a bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(334)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SaveProtectedProjectPassword(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Password);

        /// <summary>
        /// Same two-string order as SaveProtectedProjectPassword, with a bool result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(335)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern bool ValidateProtectedProjectPassword(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Password);

        /// <summary>
        /// Key first, file name second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(337)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void ProtectFile(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Same order as ProtectFile.
        /// </summary>
        [System.Runtime.InteropServices.DispId(338)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void UnprotectFile(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Takes only the key string.
        /// </summary>
        [System.Runtime.InteropServices.DispId(339)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void FinalizeUnprotectProject([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey);

        /// <summary>
        /// Hidden and parameterless.
        /// </summary>
        [System.Runtime.InteropServices.DispId(340)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void LoadProtectedProjectKeys();

        /// <summary>
        /// Takes an ICscDecryptionToken interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispId(341)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void UnlockToken([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscDecryptionToken pDecryptionToken);

        /// <summary>
        /// Parameterless.
        /// </summary>
        [System.Runtime.InteropServices.DispId(342)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ResetNlpProxy();

        /// <summary>
        /// Bool result with no arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispId(343)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool IsNlpProxyRunning();

        /// <summary>
        /// Bool result plus an out class name that needs no initial value and may come back null.
        /// </summary>
        [System.Runtime.InteropServices.DispId(345)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern bool IsLocatorFeatureIdUsed(
            [System.Runtime.InteropServices.In()] int locatorFeatureId, 
            [System.Runtime.InteropServices.Out()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string ClassName);

        /// <summary>
        /// Same CscTrainingSet signature as TrainClassification.
        /// </summary>
        [System.Runtime.InteropServices.DispId(346)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void TrainTDSPageClassifiers([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscTrainingSet pTrainset);

        /// <summary>
        /// Root folder, an int size, then a flag explicitly marshalled as VARIANT_BOOL.
        /// </summary>
        [System.Runtime.InteropServices.DispId(350)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CreateThumbnails(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder, 
            [System.Runtime.InteropServices.In()] int maxSize, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)] bool handleImagesBitonal);

        /// <summary>
        /// Indexed by a string name, not an int. With set_ServiceEndpoints under DispId 353, it
        /// forms a string-keyed read-write property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(353)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern string get_ServiceEndpoints([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Name first, new value last, following the property-put convention.
        /// </summary>
        [System.Runtime.InteropServices.DispId(353)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void set_ServiceEndpoints(
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, 
            [System.Runtime.InteropServices.In()]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);

        /// <summary>
        /// A single path string in and nothing out.
        /// </summary>
        [System.Runtime.InteropServices.DispId(356)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SaveAllScripts([System.Runtime.InteropServices.In()]
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePath);

    }
}
