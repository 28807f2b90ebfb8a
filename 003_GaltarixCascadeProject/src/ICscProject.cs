#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport, Guid("7066FD56-540D-400A-8994-C33B8F3E4A79"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public partial interface ICscProject
	{
		/// <summary>
		/// Both names cross as BSTRs, and the COM retval pointer becomes the return value wrapped
		/// as a CscClass, so a failing HRESULT raises an exception rather than leaving an unset
		/// result.
		/// </summary>
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscClass AddClass([MarshalAs(UnmanagedType.BStr)] string ClassName, [MarshalAs(UnmanagedType.BStr)] string ParentClassName);
		/// <summary>
		/// Looks a class up by numeric ID, while get_ClassByIndex (DispId 59) looks one up by
		/// position, so callers holding either key reach the same CscClass wrapper type.
		/// </summary>
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscClass get_ClassByID(int ClassID);
		/// <summary>
		/// DeleteClass, RenameClass and MoveClass are keyed by name strings, not by CscClass
		/// objects, so callers work from names rather than from wrappers they may already hold.
		/// </summary>
		[DispId(7)]		
		void DeleteClass([MarshalAs(UnmanagedType.BStr)] string ClassName);
		[DispId(8)]		
		void RenameClass([MarshalAs(UnmanagedType.BStr)] string OldName, [MarshalAs(UnmanagedType.BStr)] string NewName);
		[DispId(9)]		
		void Clear();
		/// <summary>
		/// Save and Load take only a file name and return nothing, so any error from the COM side
		/// can only reach the caller as an exception.
		/// </summary>
		[DispId(10)]		
		void Save([MarshalAs(UnmanagedType.BStr)] string FileName);
		[DispId(11)]		
		void Load([MarshalAs(UnmanagedType.BStr)] string FileName);
		/// <summary>
		/// The view methods identify a view by its name string and AddView also takes a type
		/// string, while the indexed accessors further down (DispIds 37 to 40) address views by an
		/// int index instead.
		/// </summary>
		[DispId(12)]		
		void AddView([MarshalAs(UnmanagedType.BStr)] string Type, [MarshalAs(UnmanagedType.BStr)] string Name);
		[DispId(13)]		
		void DeleteView([MarshalAs(UnmanagedType.BStr)] string Name);
		[DispId(14)]		
		void RenameView([MarshalAs(UnmanagedType.BStr)] string OldName, [MarshalAs(UnmanagedType.BStr)] string NewName);
		/// <summary>
		/// pCache and bRecursive are C# optional parameters, so a call that passes only the node
		/// sends null and false, and that null reaches the COM side as a null interface pointer.
		/// </summary>
		[DispId(15)]		
		void ClassifyNode([MarshalAs(UnmanagedType.Interface)] CscDocNode pDocNode, [MarshalAs(UnmanagedType.Interface)] ICscCache pCache = null, bool bRecursive = false);
		/// <summary>
		/// Only pAddTrainset is required. When pRemoveTrainset and Viewname are omitted, the
		/// compiler fills in their declared defaults at the call site.
		/// </summary>
		[DispId(16)]		
		void Retrain([MarshalAs(UnmanagedType.Interface)] CscDocNode pAddTrainset, [MarshalAs(UnmanagedType.Interface)] CscDocNode pRemoveTrainset = null, [MarshalAs(UnmanagedType.BStr)] string Viewname = "");
		/// <summary>
		/// TrainNode and TrainDocSet share the optional Viewname and differ in the trainset type: a
		/// CscDocNode here and a CscFileDocSet in TrainDocSet.
		/// </summary>
		[DispId(17)]		
		void TrainNode([MarshalAs(UnmanagedType.Interface)] CscDocNode pTrainset, [MarshalAs(UnmanagedType.BStr)] string Viewname = "");
		[DispId(20)]		
		void TrainDocSet([MarshalAs(UnmanagedType.Interface)] CscFileDocSet pTrainset, [MarshalAs(UnmanagedType.BStr)] string Viewname = "");
		/// <summary>
		/// Takes the set through the ICscDocumentSet interface rather than a concrete type, so any
		/// object whose wrapper implements that interface can be passed.
		/// </summary>
		[DispId(25)]		
		void ClassifyDocSet([MarshalAs(UnmanagedType.Interface)] ICscDocumentSet pDocumentSet);
		/// <summary>
		/// Both property-page methods take a CscPPGContainer, and DisplayViewPPG also names the
		/// view.
		/// </summary>
		[DispId(33)]		
		void DisplayProjectPPG([MarshalAs(UnmanagedType.Interface)] CscPPGContainer pPPGContainer);
		[DispId(35)]		
		void DisplayViewPPG([MarshalAs(UnmanagedType.BStr)] string Viewname, [MarshalAs(UnmanagedType.Interface)] CscPPGContainer pPPGContainer);
		/// <summary>
		/// Each get_/set_ pair from here down to DispId 40 shares one DispId, as the get and put
		/// accessors of a COM indexed property do. C# cannot declare named indexed properties, so
		/// each accessor appears as a method taking the Index argument.
		/// </summary>
		[DispId(37)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ViewLearnsetPath([In] int Index);
		[DispId(37)]
		void set_ViewLearnsetPath([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string pVal);
		[DispId(38)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ViewLearnsetSharedView([In] int Index);
		[DispId(38)]	
		void set_ViewLearnsetSharedView([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string pVal);

		/// <summary>
		/// No MarshalAs appears on this pair, so CscViewLearnsetManagement values cross with the
		/// default marshaling for that type, under the same shared-DispId get/set scheme as the
		/// pairs above.
		/// </summary>
		[DispId(39)]		
		CscViewLearnsetManagement get_ViewLearnsetManagement([In] int Index);
		[DispId(39)]		
		void set_ViewLearnsetManagement([In] int Index, [In] CscViewLearnsetManagement pVal);
		[DispId(40)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ViewFDSXmlPath([In] int Index);
		[DispId(40)]		
		void set_ViewFDSXmlPath([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string pVal);
		/// <summary>
		/// The engine is marshaled as an IDispatch pointer, so the object passed must be exposable
		/// through IDispatch; the parent window handle is declared as a plain int.
		/// </summary>
		[DispId(42)]
		void InitScriptEngine([In, MarshalAs(UnmanagedType.IDispatch)] object pScriptEngine, [In] int hwndParent);
		[DispId(43)]
		void DeinitScriptEngine();
		/// <summary>
		/// ShowScriptWindow selects a script window by class name while HideScriptWindow takes
		/// nothing; ShowFolderScriptWindow (DispId 163) is the folder-name counterpart.
		/// </summary>
		[DispId(44)]
		void ShowScriptWindow([In, MarshalAs(UnmanagedType.BStr)] string ClassName);
		[DispId(45)]
		void HideScriptWindow();
		[DispId(46)]
		void ClassifyXDoc([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		/// <summary>
		/// The TypeLibFunc attribute here and on later members is declaration metadata for type
		/// library use and does not change how the call is marshaled.
		/// </summary>
		[DispId(47)][TypeLibFunc((short)64)]
		void UnloadScript([In, MarshalAs(UnmanagedType.Interface)] CscClass pClass);
		[DispId(59)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscClass get_ClassByIndex([In] int Index);
		[DispId(61)]	
		void MoveClass([MarshalAs(UnmanagedType.BStr)] string ClassName, [MarshalAs(UnmanagedType.BStr)] string NewParentName);
		/// <summary>
		/// Copy takes only a destination path, so the source is whatever state this COM object
		/// already holds.
		/// </summary>
		[DispId(62)]
		void Copy([In, MarshalAs(UnmanagedType.BStr)] string DestinationPath);
		/// <summary>
		/// Sample documents are addressed by class name plus an int index; GetSampleDocCount
		/// returns the count that callers loop over with GetSampleDoc or RemoveSampleDoc.
		/// </summary>
		[DispId(63)]
		int GetSampleDocCount([In, MarshalAs(UnmanagedType.BStr)] string ClassName);
		[DispId(64)]
		void AddSampleDoc([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		[DispId(65)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscXDocument GetSampleDoc([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In] int DocIndex);
		[DispId(66)]
		void ClearSampleDocs([In, MarshalAs(UnmanagedType.BStr)] string ClassName);
		[DispId(68)]
		void RemoveSampleDoc([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In] int Index);
		/// <summary>
		/// Parameters cross in declaration order. The bool arguments and the bool result use the
		/// default COM-interface marshaling for Boolean, a VARIANT_BOOL.
		/// </summary>
		[DispId(69)]
		bool ValidateLicense([In, MarshalAs(UnmanagedType.BStr)] string HardwareKey, [In, MarshalAs(UnmanagedType.BStr)] string CustomerName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int MaxFields, [In] bool ClsOnly, [In] int CheckSum, [In] int Type, [In] bool LayoutCls, [In] bool AFC);
		/// <summary>
		/// Each sample-document method ending in 2 mirrors its unnumbered form with one extra
		/// FilePrefix string appended last, and the two forms keep separate DispIds (63 to 66 and
		/// 68, versus 71 to 75).
		/// </summary>
		[DispId(71)]
		int GetSampleDocCount2([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In, MarshalAs(UnmanagedType.BStr)] string FilePrefix);
		[DispId(72)]
		void AddSampleDoc2([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In, MarshalAs(UnmanagedType.BStr)] string FilePrefix);
		[DispId(73)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscXDocument GetSampleDoc2([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In] int DocIndex, [In, MarshalAs(UnmanagedType.BStr)] string FilePrefix);
		[DispId(74)]
		void ClearSampleDocs2([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In, MarshalAs(UnmanagedType.BStr)] string FilePrefix);
		[DispId(75)]
		void RemoveSampleDoc2([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string FilePrefix);
		/// <summary>
		/// ClearAllSampleDocs takes only the class name, unlike ClearSampleDocs2, which also takes
		/// a FilePrefix.
		/// </summary>
		[DispId(76)]
		void ClearAllSampleDocs([In, MarshalAs(UnmanagedType.BStr)] string ClassName);
		[DispId(81)]
		void SeparatePages([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		/// <summary>
		/// The bool is the method's retval and pErrorMessage is an out BSTR, so a successful call
		/// hands back both; the string is null if the COM side leaves it unset.
		/// </summary>
		[DispId(84)]
        bool ValidateDefinition([MarshalAs(UnmanagedType.BStr)] out string pErrorMessage);
		[DispId(91)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscProjectWarning GetWarning([In] int Index);
		[DispId(92)]
		int GetWarningCount();
		[DispId(93)]
		int GetOCRErrorCount();
		/// <summary>
		/// pErrorChar is out but pReplaceChar is ref, so C# requires the caller to assign the
		/// replacement string before the call, and that value is sent in as well as read back.
		/// </summary>
		[DispId(94)]
        void GetOCRError([MarshalAs(UnmanagedType.BStr)] out string pErrorChar, [MarshalAs(UnmanagedType.BStr)] ref string pReplaceChar, [In] int Index);
		[DispId(95)]
		void DeleteOCRError([In] int Index);
		/// <summary>
		/// Additions take the error and replacement strings as a pair, while DeleteOCRError removes
		/// an entry by int index.
		/// </summary>
		[DispId(96)]
		void AddOCRError([In, MarshalAs(UnmanagedType.BStr)] string ErrorChar, [In, MarshalAs(UnmanagedType.BStr)] string ReplaceChar);
		/// <summary>
		/// SetReadPassword takes only the new value while SetWritePassword also takes the old one,
		/// so changing the write password needs the current one from the caller.
		/// </summary>
		[DispId(102)]
		void SetReadPassword([In, MarshalAs(UnmanagedType.BStr)] string Password);

		[DispId(103)]
		void SetWritePassword([In, MarshalAs(UnmanagedType.BStr)] string OldPassword, [In, MarshalAs(UnmanagedType.BStr)] string NewPassword);
		/// <summary>
		/// Each profile removal comes in two forms, by position and by ID, each with a bRemove
		/// flag; the image-cleanup profile methods at DispIds 202 and 203 follow the same shape.
		/// </summary>
		[DispId(106)]	
		void RecogProfilesRemoveItem([In] int Index, [In] bool bRemove);
		[DispId(107)]
		void RecogProfilesRemoveItemById([In] int ID, [In] bool bRemove);
		[DispId(111)]
		void SetDongleSerialNumber([MarshalAs(UnmanagedType.BStr)] string SerialNumber);
		[DispId(112)][return: MarshalAs(UnmanagedType.BStr)]
		string GetDongleSerialNumber();
		/// <summary>
		/// Keeps the nine ValidateLicense parameters in their original order, then appends six more
		/// bool flags and a SoftwareVersion string, so a call to either method must match its exact
		/// positional layout.
		/// </summary>
		[DispId(113)]
		bool ValidateLicense2([In, MarshalAs(UnmanagedType.BStr)] string HardwareKey, [In, MarshalAs(UnmanagedType.BStr)] string CustomerName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int MaxFields, [In] bool ClsOnly, [In] int CheckSum, [In] int Type, [In] bool LayoutCls, [In] bool AFC, [In] bool Finereader, [In] bool Kadmos, [In] bool TableLocator, [In] bool GroupLocators, [In] bool Validation, [In] bool CJK, [In, MarshalAs(UnmanagedType.BStr)] string SoftwareVersion);
		[DispId(115)]
		bool IsFeatureIDPreAllowed([In] int ID);

		/// <summary>
		/// Both flags are out parameters, so callers need not initialise them; after the call they
		/// hold whatever the COM side wrote.
		/// </summary>
		[DispId(117)]
		void RaiseEventRotateXDocPage([In] CscAutoRotation RotationBy, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int PageNr, [In] CscXDocRotationTypeEnum Rotation, out bool bCancel, out bool bRotatedOnDisk);
		/// <summary>
		/// Folder definitions are reached by name here or by level through get_FolderByLevel
		/// (DispId 161), and GetMaxFolderLevel returns the level bound to ask for.
		/// </summary>
		[DispId(120)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscFolderDef get_FolderByName([In, MarshalAs(UnmanagedType.BStr)] string FolderName);
		/// <summary>
		/// Each Before event with a ref bool bCancel lets the COM side change the value the caller
		/// passed and have the change read back after return, and the After calls carry no such
		/// flag. A ref sClassname likewise lets a new BSTR replace the class name the caller
		/// passed.
		/// </summary>
		[DispId(121)][TypeLibFunc((short)64)]
		void RaiseEventBeforeSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDoc, int PageIndex,[MarshalAs(UnmanagedType.BStr)]ref string sClassname, ref bool bCancel);
		[DispId(122)][TypeLibFunc((short)64)]
		void RaiseEventAfterSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDoc);
		/// <summary>
		/// The folder split, merge and delete events mirror the document ones but pass CscXFolder
		/// wrappers and document indexes instead of CscXDocInfo wrappers and page indexes.
		/// </summary>
		[DispId(123)][TypeLibFunc((short)64)]
		void RaiseEventBeforeSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcFolder, int DocumentIndex, ref bool bCancel);
		[DispId(124)][TypeLibFunc((short)64)]
		void RaiseEventAfterSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondFolder);
		[DispId(125)][TypeLibFunc((short)64)]
		void RaiseEventBeforeMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstDocument, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondDocument, ref bool bCancel);
		[DispId(126)][TypeLibFunc((short)64)]
		void RaiseEventAfterMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pMergedDocument, int MergedPageIndex);
		[DispId(127)][TypeLibFunc((short)64)]
		void RaiseEventBeforeMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondFolder, ref bool bCancel);
		[DispId(128)][TypeLibFunc((short)64)]
		void RaiseEventAfterMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pMergedFolder, int MergedDocumentIndex);
		[DispId(129)][TypeLibFunc((short)64)]
		void RaiseEventBeforeDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, int PageIndex, ref bool bCancel);
		[DispId(130)][TypeLibFunc((short)64)]
		void RaiseEventAfterDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, int DeletedPageIndex);
		[DispId(131)][TypeLibFunc((short)64)]
		void RaiseEventBeforeDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, ref bool bCancel);
		[DispId(132)][TypeLibFunc((short)64)]
		void RaiseEventAfterDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, int DeletedDocumentIndex);
		[DispId(133)][TypeLibFunc((short)64)]
		void RaiseEventBeforeDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);
		[DispId(134)][TypeLibFunc((short)64)]
		void RaiseEventAfterDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, int DeletedFolderIndex);
		/// <summary>
		/// Move events carry both ends of the move in a fixed order: the item, its target parent
		/// and index, then the source parent and index. RaiseEventAfterMoveFolder repeats that list
		/// without bCancel.
		/// </summary>
		[DispId(135)][TypeLibFunc((short)64)]
		void RaiseEventBeforeMoveFolder([MarshalAs(UnmanagedType.Interface)]CscXFolder pFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentFolder, int SrcFolderIndex, ref bool bCancel);
		[DispId(136)][TypeLibFunc((short)64)]
		void RaiseEventAfterMoveFolder([MarshalAs(UnmanagedType.Interface)]CscXFolder pFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentFolder, int SrcFolderIndex);
		[DispId(137)][TypeLibFunc((short)64)]
		void RaiseEventBeforeMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);
		[DispId(138)][TypeLibFunc((short)64)]
		void RaiseEventAfterMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcFolder, int SrcDocIndex);
		[DispId(139)][TypeLibFunc((short)64)]
		void RaiseEventBeforeMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
		[DispId(140)][TypeLibFunc((short)64)]
		void RaiseEventAfterMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
		[DispId(141)][TypeLibFunc((short)64)]
		void RaiseEventBeforeCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDoc, int TotalPageCount, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
		[DispId(142)][TypeLibFunc((short)64)]
		void RaiseEventAfterCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDoc);
		[DispId(143)][TypeLibFunc((short)64)]
		void RaiseEventBeforeCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewFolder, int TotalDocumentCount, ref bool bCancel);
		[DispId(144)][TypeLibFunc((short)64)]
		void RaiseEventAfterCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewFolder);
		[DispId(145)][TypeLibFunc((short)64)]
		void RaiseEventBeforeAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
		[DispId(146)][TypeLibFunc((short)64)]
		void RaiseEventAfterAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int PageIndex);
		/// <summary>
		/// Unlike most Before events, this one passes no document wrapper, only the class name by
		/// ref and a page count, so any class-name change comes back through sClassname.
		/// </summary>
		[DispId(147)][TypeLibFunc((short)64)]
		void RaiseEventBeforeAddDocument([MarshalAs(UnmanagedType.BStr)]ref string sClassname, int TotalPageCount, ref bool bCancel);
		[DispId(148)][TypeLibFunc((short)64)]
		void RaiseEventAfterAddDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);
		[DispId(149)][TypeLibFunc((short)64)]
		void RaiseEventBeforeCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
		[DispId(150)][TypeLibFunc((short)64)]
		void RaiseEventAfterCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo);
		/// <summary>
		/// The two create-while-moving events give source and target positions like the plain move
		/// events; the page form takes page indexes and the folder form takes document indexes.
		/// </summary>
		[DispId(151)][TypeLibFunc((short)64)]
		void RaiseEventBeforeCreateDocumentMovingPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, int NewPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
		[DispId(152)][TypeLibFunc((short)64)]
		void RaiseEventBeforeCreateFolderMovingDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);
		/// <summary>
		/// Both rotate events receive the rotation as CscXDocRotationTypeEnum;
		/// RaiseEventRotateXDocPage (DispId 117) uses the same type but has out flags instead of a
		/// ref one.
		/// </summary>
		[DispId(153)][TypeLibFunc((short)64)]
		void RaiseEventBeforeRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation, ref bool bCancel);
		[DispId(154)][TypeLibFunc((short)64)]
		void RaiseEventAfterRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation);
		/// <summary>
		/// Menu events locate the selection by folder, DocIndex and PageIndex. Here the ref flag is
		/// bDisableMenuItem, and in RaiseEventCustomMenuClicked it is bMustRefreshUI; each is read
		/// back after the call.
		/// </summary>
		[DispId(155)][TypeLibFunc((short)64)]
		void RaiseEventBeforeCustomMenuDropDown([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, ref bool bDisableMenuItem);
		[DispId(156)][TypeLibFunc((short)64)]
		void RaiseEventCustomMenuClicked([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, bool bDocSelected, ref bool bMustRefreshUI);
		[DispId(157)][TypeLibFunc((short)64)]
		void RaiseEventBeforeCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
		[DispId(158)][TypeLibFunc((short)64)]
		void RaiseEventAfterCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
		[DispId(160)]
		int GetMaxFolderLevel();
		[DispId(161)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscFolderDef get_FolderByLevel([In] int Level);
		[DispId(162)]
		void RenameFolder([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
		[DispId(163)]
		void ShowFolderScriptWindow([In, MarshalAs(UnmanagedType.BStr)] string FolderName);
		[DispId(164)]
		void PerformAutoFoldering([MarshalAs(UnmanagedType.Interface)] CscXFolder pRootFolder);
		[DispId(165)]
		void InitializeFolderFieldsRecursive([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pRootFolder);
		/// <summary>
		/// One call yields three out values, the name plus the pIsClass and pIsEmpty flags, and the
		/// [Out] attribute adds nothing beyond what out already declares.
		/// </summary>
		[DispId(167)]
		void GetClassByScriptSheet([In] int SheetIndex, [Out, MarshalAs(UnmanagedType.BStr)] out string pName, out bool pIsClass, out bool pIsEmpty);
		[DispId(168)]
		bool IsDocumentValidForThisProject([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] bool bClearInvalidData);
		/// <summary>
		/// Batch open and close both take the root folder. Close also takes a CscBatchCloseMode
		/// value, and neither passes a flag back to the caller.
		/// </summary>
		[DispId(176)]
		void RaiseEventBatchOpen([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);
		[DispId(177)]
		void RaiseEventBatchClose([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder, CscBatchCloseMode CloseMode);
		/// <summary>
		/// Both instance setters take plain int IDs; SetScriptExecutionInstance carries the
		/// TypeLibFunc attribute while SetFolderValidationInstance does not.
		/// </summary>
		[DispId(190)][TypeLibFunc((short)64)]
		void SetScriptExecutionInstance([In] int NewInstanceID);
		[DispId(192)]
		void SetFolderValidationInstance([In] int InstanceID);
		/// <summary>
		/// NewClassname is passed by ref, so the COM side can replace it before the call returns,
		/// while the After form receives the old name by value.
		/// </summary>
		[DispId(193)]
		void RaiseEventBeforeChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string NewClassname, ref bool bCancel);
		[DispId(194)]
		void RaiseEventAfterChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string OldClassname);
		[DispId(195)]
		void RaiseEventBeforeConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string SuggestedClassname, ref bool bCancel);
		[DispId(196)]
		void RaiseEventAfterConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);
		/// <summary>
		/// The four problem events take only the object and a ref bCancel, split into document and
		/// folder forms for override and for restore.
		/// </summary>
		[DispId(197)]
		void RaiseEventBeforeOverrideDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
		[DispId(198)]
		void RaiseEventBeforeRestoreDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
		[DispId(199)]
		void RaiseEventBeforeOverrideFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);
		[DispId(200)]
		void RaiseEventBeforeRestoreFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);
		[DispId(202)]
		void ImageCleanupProfilesRemoveItem([In] int Index, [In] bool bRemove);
		[DispId(203)]
		void ImageCleanupProfilesRemoveItemById([In] int ID, [In] bool bRemove);
		/// <summary>
		/// Needs both a class ID and a locator index; the BSTR result is copied into a managed
		/// string and freed by the marshaler.
		/// </summary>
		[DispId(217)]
		[return: MarshalAs(UnmanagedType.BStr)]
        string get_UATBaseName([In] int ClassID, [In] int LocatorIndex);
		[DispId(218)][TypeLibFunc((short)64)]
		void RaiseEventApplicationInitializeBatch([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);
		/// <summary>
		/// The script initialise and deinitialise events take no arguments, while the batch form at
		/// DispId 218 passes the root folder.
		/// </summary>
		[DispId(224)][TypeLibFunc((short)64)]
		void RaiseEventApplicationInitializeScript();
		[DispId(225)][TypeLibFunc((short)64)]
		void RaiseEventApplicationDeinitializeScript();
		[DispId(226)][TypeLibFunc((short)64)]
		void SetApplicationUILanguage([In, MarshalAs(UnmanagedType.BStr)] string LangID);
		[DispId(228)][TypeLibFunc((short)64)]
		void UnloadFolderScript([In, MarshalAs(UnmanagedType.Interface)] CscFolderDef pFolderInt);
		[DispId(230)]
		void ValidateBatch([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);
		/// <summary>
		/// Protect and Unprotect pair a license ID with a password, and GetProtectedLicensesCount
		/// with GetProtectedLicense return int values by index.
		/// </summary>
		[DispId(231)][TypeLibFunc((short)64)]
		void Protect([In] int LicenseID, [In, MarshalAs(UnmanagedType.BStr)] string Password);
		[DispId(232)][TypeLibFunc((short)64)]
		void Unprotect([In] int LicenseID, [In, MarshalAs(UnmanagedType.BStr)] string Password);
		[DispId(233)]
		int GetProtectedLicensesCount();
		[DispId(234)]
		int GetProtectedLicense([In] int Index);
		[DispId(235)][TypeLibFunc((short)64)]
		void RaiseEventAnnotationSaved([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int AnnIndex);
		[DispId(236)][TypeLibFunc((short)64)]
		void RaiseEventAnnotationCreated([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int AnnIndex);
		/// <summary>
		/// Languages are added and deleted by ID string, read by index through GetLanguage, and
		/// checked with get_LanguageExists, which returns a bool.
		/// </summary>
		[DispId(241)]
		void AddLanguage([In, MarshalAs(UnmanagedType.BStr)] string LanguageID);
		[DispId(242)]
		void DeleteLanguage([In, MarshalAs(UnmanagedType.BStr)] string LanguageID);
		[DispId(243)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetLanguage([In] int Index);
		[DispId(244)]
		bool get_LanguageExists([In, MarshalAs(UnmanagedType.BStr)] string LanguageID);
		[DispId(246)]
		void ClearLanguages();
		[DispId(247)]
		void LoadAllLocalizations();
		/// <summary>
		/// ExportLocalizations takes a target language plus a second UsedLanguageID, while
		/// ExportLocalizations2 takes only the language; GetExportedLanguage returns a string for a
		/// given ID.
		/// </summary>
		[DispId(248)]
		void ExportLocalizations([In, MarshalAs(UnmanagedType.BStr)] string LanguageID, [In, MarshalAs(UnmanagedType.BStr)] string UsedLanguageID);
		[DispId(249)]
		void ClearLocalizations([In, MarshalAs(UnmanagedType.BStr)] string LanguageID);
		[DispId(250)]
		void ExportLocalizations2([In, MarshalAs(UnmanagedType.BStr)] string LanguageID);
		[DispId(251)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetExportedLanguage([In, MarshalAs(UnmanagedType.BStr)] string LanguageID);
		/// <summary>
		/// eWarningType is optional and defaults to CscProjectWarningMisc, so a call with only the
		/// three strings passes that warning type.
		/// </summary>
		[DispId(256)]
		void CreateProjectWarning([In, MarshalAs(UnmanagedType.BStr)] string Message, [In, MarshalAs(UnmanagedType.BStr)] string Header, [In, MarshalAs(UnmanagedType.BStr)] string Hints, [In] CscProjectWarningType eWarningType = CscProjectWarningType.CscProjectWarningMisc);
		/// <summary>
		/// Takes a project file name as well as the language, unlike the other localization
		/// methods, which take no file name.
		/// </summary>
		[DispId(258)][TypeLibFunc((short)64)]
		void SaveLocalizationsTo([In, MarshalAs(UnmanagedType.BStr)] string ProjectFilename, [In, MarshalAs(UnmanagedType.BStr)] string LanguageID);
	}
}
