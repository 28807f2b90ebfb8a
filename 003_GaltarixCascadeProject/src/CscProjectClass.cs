/*
 * Declares a COM-imported coclass through which managed code drives an unmanaged project object.
 * Every member is an extern, virtual, InternalCall method, so the runtime forwards each call to
 * the COM object created from the class GUID, and no logic runs in managed code. The members form
 * families that share argument shapes: class and view editing, training and classification, sample
 * documents keyed by class name, indexed property accessor pairs, and a long run of RaiseEvent
 * methods. Every Before method except the custom-menu one takes a ref bool bCancel, and no After
 * method takes any ref argument. Event subscription goes through the _ICscProjectEvents source
 * interface.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// The Guid is the class identifier used when a caller writes new CscProjectClass(); because of
    /// ComImport the runtime asks COM to create the object instead of running a managed
    /// constructor. ClassInterfaceType.None suppresses an automatic class interface, so members are
    /// reached through the implemented interfaces, and FCanCreate marks the coclass as creatable in
    /// the type library. Each DispId below is the dispatch number a late-bound caller uses, so
    /// renumbering one breaks existing callers even when the C# name stays the same.
    /// </summary>
    [Guid("1050A40F-98D2-41D3-9AA3-4FD598D460FA")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_ICscProjectEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class CscProjectClass : ICscProject, CscProject, _ICscProjectEvents_Event
    {
        /// <summary>
        /// The class and its parent are both identified by name, carried as BSTRs. DeleteClass,
        /// RenameClass and MoveClass also address classes by name, while the get_ClassByID and
        /// get_ClassByIndex accessors address them by number.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddClass([MarshalAs(UnmanagedType.BStr)] string ClassName, [MarshalAs(UnmanagedType.BStr)] string ParentClassName);

        /// <summary>
        /// SpecialName marks this as the getter of an indexed property at dispatch ID 4. The
        /// returned CscClass is a COM interface pointer wrapped in a runtime callable wrapper,
        /// which keeps a COM reference until it is collected or released with
        /// Marshal.ReleaseComObject.
        /// </summary>
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern CscClass get_ClassByID(int ClassID);

        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DeleteClass([MarshalAs(UnmanagedType.BStr)] string ClassName);

        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RenameClass([MarshalAs(UnmanagedType.BStr)] string OldName, [MarshalAs(UnmanagedType.BStr)] string NewName);

        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Save([MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Load([MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddView([MarshalAs(UnmanagedType.BStr)] string Type, [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DeleteView([MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RenameView([MarshalAs(UnmanagedType.BStr)] string OldName, [MarshalAs(UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// pCache and bRecursive are optional, so ClassifyNode(node) sends node, null and false. C#
        /// default values are compiled into each caller's call site, so changing a default here has
        /// no effect on callers already built until they are recompiled.
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClassifyNode([MarshalAs(UnmanagedType.Interface)] CscDocNode pDocNode, [MarshalAs(UnmanagedType.Interface)] ICscCache pCache = null, bool bRecursive = false);

        /// <summary>
        /// Only pAddTrainset is required. A call Retrain(node) sends node, null for pRemoveTrainset
        /// and the declared default for Viewname, all through dispatch ID 16.
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Retrain([MarshalAs(UnmanagedType.Interface)] CscDocNode pAddTrainset, [MarshalAs(UnmanagedType.Interface)] CscDocNode pRemoveTrainset = null, [MarshalAs(UnmanagedType.BStr)] string Viewname = "");

        /// <summary>
        /// TrainNode takes a CscDocNode, TrainDocSet takes a CscFileDocSet, and ClassifyDocSet
        /// accepts the ICscDocumentSet interface. The training and classification entry points
        /// therefore do not share one set type, and a caller may need a different object for each.
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void TrainNode([MarshalAs(UnmanagedType.Interface)] CscDocNode pTrainset, [MarshalAs(UnmanagedType.BStr)] string Viewname = "");

        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void TrainDocSet([MarshalAs(UnmanagedType.Interface)] CscFileDocSet pTrainset, [MarshalAs(UnmanagedType.BStr)] string Viewname = "");

        [DispId(25)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClassifyDocSet([MarshalAs(UnmanagedType.Interface)] ICscDocumentSet pDocumentSet);

        /// <summary>
        /// The property-page container is supplied by the caller. DisplayViewPPG at ID 35 takes the
        /// same container plus a view name, so one container type serves both the project-level and
        /// the view-level pages.
        /// </summary>
        [DispId(33)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DisplayProjectPPG([MarshalAs(UnmanagedType.Interface)] CscPPGContainer pPPGContainer);

        [DispId(35)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DisplayViewPPG([MarshalAs(UnmanagedType.BStr)] string Viewname, [MarshalAs(UnmanagedType.Interface)] CscPPGContainer pPPGContainer);

        /// <summary>
        /// The getter and the setter share dispatch ID 37; IDispatch tells them apart by invoke
        /// kind (property get versus property put), not by number. For example,
        /// get_ViewLearnsetPath(2) and set_ViewLearnsetPath(2, p) both reach ID 37 with index 2.
        /// </summary>
        [DispId(37)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern string get_ViewLearnsetPath([In] int Index);

        /// <summary>
        /// Following the COM put convention, the index comes first and the value being assigned
        /// comes last. Swapping the argument order in a managed wrapper would send the path as the
        /// index.
        /// </summary>
        [DispId(37)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_ViewLearnsetPath([In] int Index, [MarshalAs(UnmanagedType.BStr)][In] string pVal);

        /// <summary>
        /// This is the second indexed pair, sharing ID 38. It uses the same Index-then-value layout
        /// as the learnset path pair above.
        /// </summary>
        [DispId(38)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern string get_ViewLearnsetSharedView([In] int Index);

        [DispId(38)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_ViewLearnsetSharedView([In] int Index, [MarshalAs(UnmanagedType.BStr)][In] string pVal);

        /// <summary>
        /// Unlike its neighbours this pair carries no MarshalAs on the value, so default interop
        /// marshaling for CscViewLearnsetManagement applies in both directions at ID 39.
        /// </summary>
        [DispId(39)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern CscViewLearnsetManagement get_ViewLearnsetManagement([In] int Index);

        [DispId(39)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_ViewLearnsetManagement([In] int Index, [In] CscViewLearnsetManagement pVal);

        /// <summary>
        /// The ViewFDSXmlPath getter and setter share ID 40 and follow the same indexed-string
        /// pattern as IDs 37 and 38.
        /// </summary>
        [DispId(40)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern string get_ViewFDSXmlPath([In] int Index);

        [DispId(40)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_ViewFDSXmlPath([In] int Index, [MarshalAs(UnmanagedType.BStr)][In] string pVal);

        /// <summary>
        /// pScriptEngine is marshaled as a raw IDispatch. hwndParent is a 32-bit int, so a caller
        /// holding an IntPtr must convert it; IntPtr.ToInt32 throws OverflowException when the
        /// value does not fit in 32 bits. This method is declared alongside DeinitScriptEngine at
        /// ID 43.
        /// </summary>
        [DispId(42)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitScriptEngine([MarshalAs(UnmanagedType.IDispatch)][In] object pScriptEngine, [In] int hwndParent);

        [DispId(43)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DeinitScriptEngine();

        /// <summary>
        /// The script window is addressed by class name. HideScriptWindow takes no argument, and
        /// ShowFolderScriptWindow at ID 163 addresses a folder by name.
        /// </summary>
        [DispId(44)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ShowScriptWindow([MarshalAs(UnmanagedType.BStr)][In] string ClassName);

        [DispId(45)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void HideScriptWindow();

        /// <summary>
        /// This takes a single CscXDocument, whereas ClassifyDocSet and ClassifyNode take
        /// collections or nodes; each is a separate dispatch entry, not an overload.
        /// </summary>
        [DispId(46)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClassifyXDoc([MarshalAs(UnmanagedType.Interface)][In] CscXDocument pXDoc);

        /// <summary>
        /// FHidden only hides the member from type-library browsers and late-bound completion
        /// lists. C# code can still call it like any other member.
        /// </summary>
        [DispId(47)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UnloadScript([MarshalAs(UnmanagedType.Interface)][In] CscClass pClass);

        [DispId(59)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern CscClass get_ClassByIndex([In] int Index);

        /// <summary>
        /// MoveClass uses the same name-based addressing as AddClass. The new parent is passed by
        /// name rather than as a CscClass object.
        /// </summary>
        [DispId(61)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void MoveClass([MarshalAs(UnmanagedType.BStr)] string ClassName, [MarshalAs(UnmanagedType.BStr)] string NewParentName);

        [DispId(62)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Copy([MarshalAs(UnmanagedType.BStr)][In] string DestinationPath);

        /// <summary>
        /// The sample-document family is keyed by class name: count at 63, add at 64, get at 65,
        /// clear at 66 and remove at 68. Loops should take their bound from GetSampleDocCount with
        /// the same ClassName passed to GetSampleDoc, so that both calls refer to the same list.
        /// </summary>
        [DispId(63)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetSampleDocCount([MarshalAs(UnmanagedType.BStr)][In] string ClassName);

        [DispId(64)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddSampleDoc([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [MarshalAs(UnmanagedType.Interface)][In] CscXDocument pXDoc);

        [DispId(65)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern CscXDocument GetSampleDoc([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [In] int DocIndex);

        [DispId(66)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearSampleDocs([MarshalAs(UnmanagedType.BStr)][In] string ClassName);

        [DispId(68)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveSampleDoc([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [In] int Index);

        /// <summary>
        /// All nine arguments are passed by value with [In]. The three identity values travel as
        /// BSTRs, and the bool arguments and the bool result use the default COM bool marshaling
        /// (VARIANT_BOOL).
        /// </summary>
        [DispId(69)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateLicense([MarshalAs(UnmanagedType.BStr)][In] string HardwareKey, [MarshalAs(UnmanagedType.BStr)][In] string CustomerName, [MarshalAs(UnmanagedType.BStr)][In] string ExpirationDate, [In] int MaxFields, [In] bool ClsOnly, [In] int CheckSum, [In] int Type, [In] bool LayoutCls, [In] bool AFC);

        /// <summary>
        /// The 2 variants at IDs 71 to 75 add FilePrefix as their last argument and otherwise
        /// mirror IDs 63 to 68. A loop using GetSampleDocCount2(name, prefix) should therefore pass
        /// the same name and prefix to GetSampleDoc2.
        /// </summary>
        [DispId(71)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetSampleDocCount2([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [MarshalAs(UnmanagedType.BStr)][In] string FilePrefix);

        [DispId(72)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddSampleDoc2([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [MarshalAs(UnmanagedType.Interface)][In] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)][In] string FilePrefix);

        [DispId(73)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern CscXDocument GetSampleDoc2([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [In] int DocIndex, [MarshalAs(UnmanagedType.BStr)][In] string FilePrefix);

        [DispId(74)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearSampleDocs2([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [MarshalAs(UnmanagedType.BStr)][In] string FilePrefix);

        [DispId(75)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveSampleDoc2([MarshalAs(UnmanagedType.BStr)][In] string ClassName, [In] int Index, [MarshalAs(UnmanagedType.BStr)][In] string FilePrefix);

        /// <summary>
        /// ClearAllSampleDocs takes only a class name, unlike ClearSampleDocs2. It has no
        /// FilePrefix, so it cannot be narrowed to a single prefix.
        /// </summary>
        [DispId(76)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearAllSampleDocs([MarshalAs(UnmanagedType.BStr)][In] string ClassName);

        [DispId(81)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SeparatePages([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// The result comes back both as the bool return and through pErrorMessage. Because the
        /// message is an out parameter, the callee writes it and the caller need not initialise it.
        /// </summary>
        [DispId(84)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateDefinition([MarshalAs(UnmanagedType.BStr)] out string pErrorMessage);

        /// <summary>
        /// Warnings are read by position. GetWarningCount at ID 92 supplies the bound for the Index
        /// passed here, and CreateProjectWarning at ID 256 is the member that adds one.
        /// </summary>
        [DispId(91)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern CscProjectWarning GetWarning([In] int Index);

        [DispId(92)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetWarningCount();

        [DispId(93)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetOCRErrorCount();

        /// <summary>
        /// pErrorChar is out but pReplaceChar is ref, so C# requires the caller to assign
        /// pReplaceChar before the call, and its value travels in both directions. For example:
        /// string r = null; p.GetOCRError(out var e, ref r, 0);
        /// </summary>
        [DispId(94)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetOCRError([MarshalAs(UnmanagedType.BStr)] out string pErrorChar, [MarshalAs(UnmanagedType.BStr)] ref string pReplaceChar, [In] int Index);

        [DispId(95)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DeleteOCRError([In] int Index);

        /// <summary>
        /// Both the error and its replacement are BSTR strings, not chars, so one entry can hold
        /// more than one character.
        /// </summary>
        [DispId(96)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddOCRError([MarshalAs(UnmanagedType.BStr)][In] string ErrorChar, [MarshalAs(UnmanagedType.BStr)][In] string ReplaceChar);

        [DispId(102)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetReadPassword([MarshalAs(UnmanagedType.BStr)][In] string Password);

        /// <summary>
        /// The write password change takes both the old and the new value, while SetReadPassword
        /// takes only one.
        /// </summary>
        [DispId(103)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetWritePassword([MarshalAs(UnmanagedType.BStr)][In] string OldPassword, [MarshalAs(UnmanagedType.BStr)][In] string NewPassword);

        /// <summary>
        /// Removal is offered by position here and by ID in RecogProfilesRemoveItemById, both
        /// carrying a bRemove flag. ImageCleanupProfilesRemoveItem and its ById form at IDs 202 and
        /// 203 repeat the same shape.
        /// </summary>
        [DispId(106)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RecogProfilesRemoveItem([In] int Index, [In] bool bRemove);

        [DispId(107)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RecogProfilesRemoveItemById([In] int ID, [In] bool bRemove);

        /// <summary>
        /// The dongle serial set and get use separate dispatch IDs, 111 and 112, and carry no
        /// SpecialName. They are two plain methods rather than one property pair.
        /// </summary>
        [DispId(111)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetDongleSerialNumber([MarshalAs(UnmanagedType.BStr)] string SerialNumber);

        [DispId(112)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string GetDongleSerialNumber();

        /// <summary>
        /// The first nine parameters match ValidateLicense in name, type and order. This version
        /// appends six bool flags and a SoftwareVersion string, 16 arguments in all, so a caller
        /// moving to it keeps its first nine arguments unchanged.
        /// </summary>
        [DispId(113)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateLicense2([MarshalAs(UnmanagedType.BStr)][In] string HardwareKey, [MarshalAs(UnmanagedType.BStr)][In] string CustomerName, [MarshalAs(UnmanagedType.BStr)][In] string ExpirationDate, [In] int MaxFields, [In] bool ClsOnly, [In] int CheckSum, [In] int Type, [In] bool LayoutCls, [In] bool AFC, [In] bool Finereader, [In] bool Kadmos, [In] bool TableLocator, [In] bool GroupLocators, [In] bool Validation, [In] bool CJK, [MarshalAs(UnmanagedType.BStr)][In] string SoftwareVersion);

        [DispId(115)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool IsFeatureIDPreAllowed([In] int ID);

        /// <summary>
        /// bCancel and bRotatedOnDisk are out, not ref. The callee must set them, and whatever the
        /// caller held before the call is not passed in, unlike the ref cancel flags of the hidden
        /// Before events.
        /// </summary>
        [DispId(117)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventRotateXDocPage([In] CscAutoRotation RotationBy, [MarshalAs(UnmanagedType.Interface)][In] CscXDocument pXDoc, [In] int PageNr, [In] CscXDocRotationTypeEnum Rotation, out bool bCancel, out bool bRotatedOnDisk);

        /// <summary>
        /// Folder definitions are reachable by name here and by level through get_FolderByLevel at
        /// ID 161. GetMaxFolderLevel at ID 160 supplies the upper bound for the level.
        /// </summary>
        [DispId(120)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern CscFolderDef get_FolderByName([MarshalAs(UnmanagedType.BStr)][In] string FolderName);

        /// <summary>
        /// This is the first hidden Before/After event pair. The ref arguments let handlers return
        /// values: a caller sets bool cancel = false, passes ref cancel and the current class name,
        /// and after the call reads both back, since either may have been replaced.
        /// </summary>
        [DispId(121)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDoc, int PageIndex, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);

        /// <summary>
        /// The After side receives the two resulting documents and has no cancel flag, so nothing
        /// it returns can undo the split.
        /// </summary>
        [DispId(122)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDoc);

        [DispId(123)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcFolder, int DocumentIndex, ref bool bCancel);

        [DispId(124)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondFolder);

        [DispId(125)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstDocument, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondDocument, ref bool bCancel);

        [DispId(126)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pMergedDocument, int MergedPageIndex);

        [DispId(127)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondFolder, ref bool bCancel);

        [DispId(128)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pMergedFolder, int MergedDocumentIndex);

        [DispId(129)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, int PageIndex, ref bool bCancel);

        [DispId(130)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, int DeletedPageIndex);

        [DispId(131)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, ref bool bCancel);

        [DispId(132)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, int DeletedDocumentIndex);

        [DispId(133)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);

        [DispId(134)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, int DeletedFolderIndex);

        /// <summary>
        /// The Before move-folder event carries the folder, the target parent and index, the source
        /// parent and index, and a cancel flag. The After event repeats the same five values in the
        /// same order without the flag.
        /// </summary>
        [DispId(135)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeMoveFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentFolder, int SrcFolderIndex, ref bool bCancel);

        [DispId(136)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterMoveFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentFolder, int SrcFolderIndex);

        /// <summary>
        /// Parameter names differ between the Before and After move-document events (pXDocInfo
        /// versus pXDoc, pTargetXFolder versus pTargetFolder). COM passes arguments by position, so
        /// only the order has to match, and it does.
        /// </summary>
        [DispId(137)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);

        [DispId(138)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcFolder, int SrcDocIndex);

        /// <summary>
        /// The page move is described by target document and index first, then source document and
        /// index. The copy-page events at IDs 157 and 158 use the same four-argument order.
        /// </summary>
        [DispId(139)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);

        [DispId(140)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);

        /// <summary>
        /// sClassname is ref here, as in BeforeSplitDocument and BeforeCopyDocument, so a handler
        /// may change the class name before the document exists. TotalPageCount is passed by value.
        /// </summary>
        [DispId(141)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDoc, int TotalPageCount, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);

        [DispId(142)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDoc);

        [DispId(143)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewFolder, int TotalDocumentCount, ref bool bCancel);

        [DispId(144)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewFolder);

        [DispId(145)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);

        [DispId(146)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int PageIndex);

        /// <summary>
        /// No document object exists yet at this point. Only the ref class name, the page count and
        /// the cancel flag are passed, and the After event at ID 148 is the first to receive a
        /// CscXDocInfo.
        /// </summary>
        [DispId(147)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeAddDocument([MarshalAs(UnmanagedType.BStr)] ref string sClassname, int TotalPageCount, ref bool bCancel);

        [DispId(148)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterAddDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);

        [DispId(149)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);

        [DispId(150)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo);

        /// <summary>
        /// The two moving-page and moving-document Before events at IDs 151 and 152 have no
        /// matching After member in this class.
        /// </summary>
        [DispId(151)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeCreateDocumentMovingPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, int NewPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);

        [DispId(152)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeCreateFolderMovingDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);

        /// <summary>
        /// The rotation is passed as a CscXDocRotationTypeEnum value on both the Before and After
        /// sides. Only the Before side can cancel.
        /// </summary>
        [DispId(153)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation, ref bool bCancel);

        [DispId(154)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation);

        /// <summary>
        /// This Before event takes ref bDisableMenuItem instead of a cancel flag. The click event
        /// at ID 156 likewise returns ref bMustRefreshUI and receives bDocSelected as input.
        /// </summary>
        [DispId(155)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeCustomMenuDropDown([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, ref bool bDisableMenuItem);

        [DispId(156)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventCustomMenuClicked([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, bool bDocSelected, ref bool bMustRefreshUI);

        [DispId(157)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);

        [DispId(158)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);

        [DispId(160)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetMaxFolderLevel();

        [DispId(161)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern CscFolderDef get_FolderByLevel([In] int Level);

        [DispId(162)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RenameFolder([MarshalAs(UnmanagedType.BStr)][In] string OldName, [MarshalAs(UnmanagedType.BStr)][In] string NewName);

        [DispId(163)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ShowFolderScriptWindow([MarshalAs(UnmanagedType.BStr)][In] string FolderName);

        [DispId(164)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void PerformAutoFoldering([MarshalAs(UnmanagedType.Interface)] CscXFolder pRootFolder);

        /// <summary>
        /// Both PerformAutoFoldering and InitializeFolderFieldsRecursive take the root folder of a
        /// batch rather than a single document.
        /// </summary>
        [DispId(165)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFolderFieldsRecursive([MarshalAs(UnmanagedType.Interface)][In] CscXFolder pRootFolder);

        /// <summary>
        /// All three results are out parameters, so none needs a starting value. The sheet is
        /// addressed only by SheetIndex.
        /// </summary>
        [DispId(167)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetClassByScriptSheet([In] int SheetIndex, [MarshalAs(UnmanagedType.BStr)] out string pName, out bool pIsClass, out bool pIsEmpty);

        /// <summary>
        /// The bool return reports the check, and bClearInvalidData is passed by value.
        /// </summary>
        [DispId(168)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool IsDocumentValidForThisProject([MarshalAs(UnmanagedType.Interface)][In] CscXDocument pXDoc, [In] bool bClearInvalidData);

        /// <summary>
        /// Unlike most RaiseEvent members, the batch open and close events carry no FHidden flag.
        /// BatchClose also takes a CscBatchCloseMode value.
        /// </summary>
        [DispId(176)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBatchOpen([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);

        [DispId(177)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBatchClose([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder, CscBatchCloseMode CloseMode);

        /// <summary>
        /// The script-execution setter is hidden, while SetFolderValidationInstance at ID 192 is
        /// visible. Both take a single int instance ID.
        /// </summary>
        [DispId(190)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetScriptExecutionInstance([In] int NewInstanceID);

        [DispId(192)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetFolderValidationInstance([In] int InstanceID);

        /// <summary>
        /// NewClassname is ref, so a handler may substitute a different target class. The After
        /// event at ID 194 receives the previous name by value as OldClassname.
        /// </summary>
        [DispId(193)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string NewClassname, ref bool bCancel);

        [DispId(194)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string OldClassname);

        /// <summary>
        /// The suggested class name is passed by value here, so handlers can only cancel, not
        /// redirect.
        /// </summary>
        [DispId(195)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string SuggestedClassname, ref bool bCancel);

        [DispId(196)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAfterConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);

        /// <summary>
        /// The document and folder problem events at IDs 197 to 200 each take one object and a ref
        /// cancel flag. They are not hidden.
        /// </summary>
        [DispId(197)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeOverrideDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);

        [DispId(198)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeRestoreDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);

        [DispId(199)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeOverrideFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);

        [DispId(200)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventBeforeRestoreFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);

        [DispId(202)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ImageCleanupProfilesRemoveItem([In] int Index, [In] bool bRemove);

        [DispId(203)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ImageCleanupProfilesRemoveItemById([In] int ID, [In] bool bRemove);

        /// <summary>
        /// This getter takes two indexes, a class ID and a locator index, and returns a BSTR. It
        /// has no setter.
        /// </summary>
        [DispId(217)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern string get_UATBaseName([In] int ClassID, [In] int LocatorIndex);

        /// <summary>
        /// The application-level initialise-batch and script init/deinit events are hidden and take
        /// at most a root folder.
        /// </summary>
        [DispId(218)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventApplicationInitializeBatch([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);

        [DispId(224)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventApplicationInitializeScript();

        [DispId(225)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventApplicationDeinitializeScript();

        /// <summary>
        /// The language ID is a BSTR here, as in AddLanguage and the localization methods below.
        /// </summary>
        [DispId(226)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetApplicationUILanguage([MarshalAs(UnmanagedType.BStr)][In] string LangID);

        [DispId(228)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UnloadFolderScript([MarshalAs(UnmanagedType.Interface)][In] CscFolderDef pFolderInt);

        [DispId(230)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ValidateBatch([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);

        /// <summary>
        /// Protect and Unprotect take the same license ID and password pair.
        /// GetProtectedLicensesCount at ID 233 bounds the index passed to GetProtectedLicense.
        /// </summary>
        [DispId(231)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Protect([In] int LicenseID, [MarshalAs(UnmanagedType.BStr)][In] string Password);

        [DispId(232)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Unprotect([In] int LicenseID, [MarshalAs(UnmanagedType.BStr)][In] string Password);

        [DispId(233)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetProtectedLicensesCount();

        [DispId(234)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetProtectedLicense([In] int Index);

        /// <summary>
        /// Both annotation events pass the document and an annotation index, and neither has a
        /// cancel flag.
        /// </summary>
        [DispId(235)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAnnotationSaved([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int AnnIndex);

        [DispId(236)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RaiseEventAnnotationCreated([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int AnnIndex);

        /// <summary>
        /// Languages are added and deleted by ID, read back by position through GetLanguage, and
        /// tested with the get_LanguageExists accessor, which is keyed by a string rather than an
        /// int.
        /// </summary>
        [DispId(241)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddLanguage([MarshalAs(UnmanagedType.BStr)][In] string LanguageID);

        [DispId(242)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DeleteLanguage([MarshalAs(UnmanagedType.BStr)][In] string LanguageID);

        [DispId(243)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string GetLanguage([In] int Index);

        [DispId(244)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern bool get_LanguageExists([MarshalAs(UnmanagedType.BStr)][In] string LanguageID);

        [DispId(246)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearLanguages();

        [DispId(247)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void LoadAllLocalizations();

        /// <summary>
        /// ExportLocalizations takes two language IDs, while ExportLocalizations2 at ID 250 takes
        /// one. GetExportedLanguage at ID 251 returns a BSTR for a given ID.
        /// </summary>
        [DispId(248)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ExportLocalizations([MarshalAs(UnmanagedType.BStr)][In] string LanguageID, [MarshalAs(UnmanagedType.BStr)][In] string UsedLanguageID);

        [DispId(249)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearLocalizations([MarshalAs(UnmanagedType.BStr)][In] string LanguageID);

        [DispId(250)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ExportLocalizations2([MarshalAs(UnmanagedType.BStr)][In] string LanguageID);

        [DispId(251)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string GetExportedLanguage([MarshalAs(UnmanagedType.BStr)][In] string LanguageID);

        /// <summary>
        /// The warning type is passed as a CscProjectWarningType value after three BSTR texts.
        /// Warnings added this way are read back through GetWarningCount and GetWarning.
        /// </summary>
        [DispId(256)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CreateProjectWarning([MarshalAs(UnmanagedType.BStr)][In] string Message, [MarshalAs(UnmanagedType.BStr)][In] string Header, [MarshalAs(UnmanagedType.BStr)][In] string Hints, [In] CscProjectWarningType eWarningType);

        /// <summary>
        /// The hidden localization save takes a project file name and a language ID, both as BSTRs.
        /// </summary>
        [DispId(258)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SaveLocalizationsTo([MarshalAs(UnmanagedType.BStr)][In] string ProjectFilename, [MarshalAs(UnmanagedType.BStr)][In] string LanguageID);
    }
}
