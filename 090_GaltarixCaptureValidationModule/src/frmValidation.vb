' Pushes localized text from the form's resource set onto its docking pane, toolbar tools,
' toolbars and status-bar keyboard panels, so the validation window shows in the language of the
' UI culture in effect when Localize runs. Localize first calls the shared Culture helpers for the
' customize and docking dialogs. It then sets each tool's Caption and Category by string key,
' renames the toolbars and keyboard panels, and finally tags one tool and calls modToolbar to
' define accelerator keys. The string keys tie this code to the tools and panes defined on utmVal
' and dockVal, so a key renamed there must be renamed here.
Imports Galtarix.Shared

Partial Public Class frmValidation
	Inherits Form

#Region "private methods"

	''' <summary>
	''' Set language for all UI components after initialization
	''' </summary>
	''' <remarks></remarks>
	Private Sub Localize()
		' The Culture helpers run before any form-specific text is set, so for any text both
		' touch, the per-tool assignments that follow are applied later and are the values that
		' remain.
		Culture.LocalizeToolbarCustomize()
		Culture.LocalizeDockingManager()

		' The pane key "Batch" is looked up on the docking manager, separately from the tool of
		' the same key in utmVal; the two take different resource strings and are localized
		' independently.
		dockVal.PaneFromKey("Batch").Text = My.Resources.frmValidation_lng.DockPanelBatchContent

		' Each tool is addressed by its exact string key, spaces and hyphens included, as in "Show
		' Script" or "Re-classification", and that key has to match a tool defined on utmVal.
		' Caption is the shown text; Category takes one of a small set of Category_ strings, so
		' tools that share a group show the same group name. The top-level entries from Batch to
		' Folder each take the category of their own menu. Resource properties are read at the
		' moment of the call, so the text follows the UI culture current when this runs.
		utmVal.Tools("Batch").SharedProps.Caption = My.Resources.frmValidation_lng.MenuBatch
		utmVal.Tools("Batch").SharedProps.Category = My.Resources.frmValidation_lng.Category_Batch

		utmVal.Tools("Edit").SharedProps.Caption = My.Resources.frmValidation_lng.MenuEdit
		utmVal.Tools("Edit").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Document").SharedProps.Caption = My.Resources.frmValidation_lng.MenuDocument
		utmVal.Tools("Document").SharedProps.Category = My.Resources.frmValidation_lng.Category_Document

		utmVal.Tools("Page").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPage
		utmVal.Tools("Page").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("Field").SharedProps.Caption = My.Resources.frmValidation_lng.MenuField
		utmVal.Tools("Field").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		utmVal.Tools("View").SharedProps.Caption = My.Resources.frmValidation_lng.MenuView
		utmVal.Tools("View").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("Help").SharedProps.Caption = My.Resources.frmValidation_lng.MenuHelp
		utmVal.Tools("Help").SharedProps.Category = My.Resources.frmValidation_lng.Category_Help

		utmVal.Tools("Options").SharedProps.Caption = My.Resources.frmValidation_lng.MenuOptions
		utmVal.Tools("Options").SharedProps.Category = My.Resources.frmValidation_lng.Category_Options

		utmVal.Tools("Folder").SharedProps.Caption = My.Resources.frmValidation_lng.MenuFolder
		utmVal.Tools("Folder").SharedProps.Category = My.Resources.frmValidation_lng.Category_Folder

		' EditBatch, OpenBatch, CloseBatch, SuspendBatch, AutoFoldering and Exit all share
		' Category_Batch. Grouping follows the category string assigned here, not the key or the
		' caption.
		utmVal.Tools("EditBatch").SharedProps.Caption = My.Resources.frmValidation_lng.MenuEditBatch
		utmVal.Tools("EditBatch").SharedProps.Category = My.Resources.frmValidation_lng.Category_Batch

		utmVal.Tools("OpenBatch").SharedProps.Caption = My.Resources.frmValidation_lng.MenuOpenBatch
		utmVal.Tools("OpenBatch").SharedProps.Category = My.Resources.frmValidation_lng.Category_Batch

		utmVal.Tools("CloseBatch").SharedProps.Caption = My.Resources.frmValidation_lng.MenuCloseBatch
		utmVal.Tools("CloseBatch").SharedProps.Category = My.Resources.frmValidation_lng.Category_Batch

		utmVal.Tools("SuspendBatch").SharedProps.Caption = My.Resources.frmValidation_lng.MenuSuspendBatch
		utmVal.Tools("SuspendBatch").SharedProps.Category = My.Resources.frmValidation_lng.Category_Batch

		utmVal.Tools("AutoFoldering").SharedProps.Caption = My.Resources.frmValidation_lng.MenuAutoFoldering
		utmVal.Tools("AutoFoldering").SharedProps.Category = My.Resources.frmValidation_lng.Category_Batch

		utmVal.Tools("Exit").SharedProps.Caption = My.Resources.frmValidation_lng.MenuExit
		utmVal.Tools("Exit").SharedProps.Category = My.Resources.frmValidation_lng.Category_Batch

		' ########################### Edit menu items List Start ###################################
		utmVal.Tools("Undo").SharedProps.Caption = My.Resources.frmValidation_lng.MenuUndo
		' Undo and every tool down to AddDocumentBefore take Category_Edit, so CreateFolder,
		' Merge, Split and the Add tools are grouped under Edit rather than under Folder, Document
		' or Page.
		utmVal.Tools("Undo").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Redo").SharedProps.Caption = My.Resources.frmValidation_lng.MenuRedo
		utmVal.Tools("Redo").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Cut").SharedProps.Caption = My.Resources.frmValidation_lng.MenuCut
		utmVal.Tools("Cut").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Paste").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPaste
		utmVal.Tools("Paste").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Copy").SharedProps.Caption = My.Resources.frmValidation_lng.MenuCopy
		utmVal.Tools("Copy").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("CreateFolder").SharedProps.Caption = My.Resources.frmValidation_lng.MenuCreateFolder
		utmVal.Tools("CreateFolder").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Merge").SharedProps.Caption = My.Resources.frmValidation_lng.MenuMerge
		utmVal.Tools("Merge").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Split").SharedProps.Caption = My.Resources.frmValidation_lng.MenuSplit
		utmVal.Tools("Split").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Delete").SharedProps.Caption = My.Resources.frmValidation_lng.MenuDelete
		utmVal.Tools("Delete").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("ACFields").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit
		' String.Format fills the placeholder in the MenuACFields resource with
		' Main.m_sCaptureAppTitle, so each translation must keep its {0} marker. For example, a
		' resource "Fields from {0}" and a title "X" give "Fields from X". A translation with no
		' placeholder simply drops the title, while an unbalanced brace makes String.Format throw
		' a FormatException at this line.
		utmVal.Tools("ACFields").SharedProps.Caption = String.Format(My.Resources.frmValidation_lng.MenuACFields, Main.m_sCaptureAppTitle)

		utmVal.Tools("AddPage").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit
		' The ellipsis is appended in code, not stored in the resource. Translations of
		' MenuAddPage, MenuAddPageBefore, MenuAddDocument and MenuAddDocumentBefore must therefore
		' not carry their own "...", or it shows twice.
		utmVal.Tools("AddPage").SharedProps.Caption = My.Resources.frmValidation_lng.MenuAddPage & "..."

		utmVal.Tools("AddPageBefore").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit
		utmVal.Tools("AddPageBefore").SharedProps.Caption = My.Resources.frmValidation_lng.MenuAddPageBefore & "..."

		utmVal.Tools("Reject").SharedProps.Caption = My.Resources.frmValidation_lng.MenuReject
		utmVal.Tools("Reject").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("Unreject").SharedProps.Caption = My.Resources.frmValidation_lng.MenuUnreject
		utmVal.Tools("Unreject").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("AddDocument").SharedProps.Caption = My.Resources.frmValidation_lng.MenuAddDocument & "..."
		utmVal.Tools("AddDocument").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		utmVal.Tools("AddDocumentBefore").SharedProps.Caption = My.Resources.frmValidation_lng.MenuAddDocumentBefore & "..."
		utmVal.Tools("AddDocumentBefore").SharedProps.Category = My.Resources.frmValidation_lng.Category_Edit

		' ########################### Edit menu items List End ######################################

		utmVal.Tools("About").SharedProps.Caption = My.Resources.frmValidation_lng.MenuAbout
		' Only About and Contents take Category_Help here; Show Script, Settings and
		' SelectLanguage, which follow, are grouped under Category_Options.
		utmVal.Tools("About").SharedProps.Category = My.Resources.frmValidation_lng.Category_Help

		utmVal.Tools("Contents").SharedProps.Caption = My.Resources.frmValidation_lng.MenuContents
		utmVal.Tools("Contents").SharedProps.Category = My.Resources.frmValidation_lng.Category_Help

		utmVal.Tools("Show Script").SharedProps.Caption = My.Resources.frmValidation_lng.MenuShowScript
		utmVal.Tools("Show Script").SharedProps.Category = My.Resources.frmValidation_lng.Category_Options

		utmVal.Tools("Settings").SharedProps.Caption = My.Resources.frmValidation_lng.MenuSettings
		utmVal.Tools("Settings").SharedProps.Category = My.Resources.frmValidation_lng.Category_Options

		utmVal.Tools("SelectLanguage").SharedProps.Caption = My.Resources.frmValidation_lng.MenuSelectLanguage
		utmVal.Tools("SelectLanguage").SharedProps.Category = My.Resources.frmValidation_lng.Category_Options

		' Rotation, CreateDocument, page navigation and PageProperties all take Category_Page, so
		' CreateDocument sits in the Page group despite its name.
		utmVal.Tools("RotateLeft").SharedProps.Caption = My.Resources.frmValidation_lng.MenuRotateLeft
		utmVal.Tools("RotateLeft").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("RotateRight").SharedProps.Caption = My.Resources.frmValidation_lng.MenuRotateRight
		utmVal.Tools("RotateRight").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("CreateDocument").SharedProps.Caption = My.Resources.frmValidation_lng.MenuCreateDocument
		utmVal.Tools("CreateDocument").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("FirstPage").SharedProps.Caption = My.Resources.frmValidation_lng.MenuFirstPage
		utmVal.Tools("FirstPage").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("PreviousPage").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPreviousPage
		utmVal.Tools("PreviousPage").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("NextPage").SharedProps.Caption = My.Resources.frmValidation_lng.MenuNextPage
		utmVal.Tools("NextPage").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("LastPage").SharedProps.Caption = My.Resources.frmValidation_lng.MenuLastPage
		utmVal.Tools("LastPage").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		utmVal.Tools("PageProperties").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPageProperties
		utmVal.Tools("PageProperties").SharedProps.Category = My.Resources.frmValidation_lng.Category_Page

		' Tools for moving between fields, moving between invalid fields, clearing fields and
		' forcing fields valid share Category_Field.
		utmVal.Tools("NextInvalidField").SharedProps.Caption = My.Resources.frmValidation_lng.MenuNextInvalidField
		utmVal.Tools("NextInvalidField").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		utmVal.Tools("PreviousInvalidField").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPreviousInvalidField
		utmVal.Tools("PreviousInvalidField").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		utmVal.Tools("NextField").SharedProps.Caption = My.Resources.frmValidation_lng.MenuNextField
		utmVal.Tools("NextField").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		utmVal.Tools("ClearCurrentField").SharedProps.Caption = My.Resources.frmValidation_lng.MenuClearCurrentField
		utmVal.Tools("ClearCurrentField").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		utmVal.Tools("ClearAllFields").SharedProps.Caption = My.Resources.frmValidation_lng.MenuClearAllFields
		utmVal.Tools("ClearAllFields").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		utmVal.Tools("ForceAllFieldsValid").SharedProps.Caption = My.Resources.frmValidation_lng.MenuForceAllFieldsValid
		utmVal.Tools("ForceAllFieldsValid").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		utmVal.Tools("PreviousField").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPreviousField
		utmVal.Tools("PreviousField").SharedProps.Category = My.Resources.frmValidation_lng.Category_Field

		' "Insert last value" is the one field-related tool given Category_View rather than
		' Category_Field. Its caption comes from MenuLastValue, whose name does not match the key,
		' so search by resource name when changing this text.
		utmVal.Tools("Insert last value").SharedProps.Caption = My.Resources.frmValidation_lng.MenuLastValue
		utmVal.Tools("Insert last value").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("ZoomIn").SharedProps.Caption = My.Resources.frmValidation_lng.MenuZoomIn
		utmVal.Tools("ZoomIn").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("ZoomOut").SharedProps.Caption = My.Resources.frmValidation_lng.MenuZoomOut
		utmVal.Tools("ZoomOut").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("BestFit").SharedProps.Caption = My.Resources.frmValidation_lng.MenuBestFit
		utmVal.Tools("BestFit").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("FitToWidth").SharedProps.Caption = My.Resources.frmValidation_lng.MenuFitToWidth
		utmVal.Tools("FitToWidth").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("AutomaticZoom").SharedProps.Caption = My.Resources.frmValidation_lng.MenuAutomaticZoom
		utmVal.Tools("AutomaticZoom").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("Display Color Image").SharedProps.Caption = My.Resources.frmValidation_lng.MenuDisplayColorImage
		utmVal.Tools("Display Color Image").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("BatchContent").SharedProps.Caption = My.Resources.frmValidation_lng.MenuBatchContent
		utmVal.Tools("BatchContent").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		' The key keeps its hyphen while the resource, MenuReclassification, has none; both must
		' be written exactly as they stand.
		utmVal.Tools("Re-classification").SharedProps.Caption = My.Resources.frmValidation_lng.MenuReclassification
		utmVal.Tools("Re-classification").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		' The float and dock tools for the viewer and the in-place editor are all View-category.
		' The keys are spelled with "InPlace" in some places and "Inplace" in others, as in
		' FloatInPlaceEditor and DockInplaceEditor, so copy the exact spelling when adding a
		' sibling tool.
		utmVal.Tools("FloatViewer").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuFloatViewer
		utmVal.Tools("FloatViewer").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("DockViewer").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockViewer
		utmVal.Tools("DockViewer").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("FloatInPlaceEditor").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuFloatInPlaceEditor
		utmVal.Tools("FloatInPlaceEditor").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("DockInplaceEditor").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockInplaceEditor
		utmVal.Tools("DockInplaceEditor").SharedProps.Category = My.Resources.frmValidation_lng.Category_View
		' DockTypeInplaceEditor has no side suffix and sits beside its Top and Bottom variants
		' further down, each with its own caption resource.
		utmVal.Tools("DockTypeInplaceEditor").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeInplaceEditor
		utmVal.Tools("DockTypeInplaceEditor").SharedProps.Category = My.Resources.frmValidation_lng.Category_View


		' The DockType tools give the viewer four positions (left, right, top, bottom) and the
		' in-place editor two (top, bottom); each position has a separate caption resource rather
		' than a shared format string.
		utmVal.Tools("DockTypeViewer").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeViewer
		utmVal.Tools("DockTypeViewer").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("DockTypeInplaceEditorBottom").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeInplaceEditorBottom
		utmVal.Tools("DockTypeInplaceEditorBottom").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View
		utmVal.Tools("DockTypeInplaceEditorTop").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeInplaceEditorTop
		utmVal.Tools("DockTypeInplaceEditorTop").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("DockTypeViewerLeft").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeViewerLeft
		utmVal.Tools("DockTypeViewerLeft").SharedProps.Category = My.Resources.frmValidation_lng.Category_View
		utmVal.Tools("DockTypeViewerRight").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeViewerRight
		utmVal.Tools("DockTypeViewerRight").SharedProps.Category = My.Resources.frmValidation_lng.Category_View
		utmVal.Tools("DockTypeViewerTop").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeViewerTop
		utmVal.Tools("DockTypeViewerTop").SharedProps.Category = My.Resources.frmValidation_lng.Category_View
		utmVal.Tools("DockTypeViewerBottom").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuDockTypeViewerBottom
		utmVal.Tools("DockTypeViewerBottom").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("Viewer").SharedProps.Caption = My.Resources.frmValidation_lng.MenuViewer
		utmVal.Tools("Viewer").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("InPlaceEditor").SharedProps.Caption = My.Resources.frmValidation_lng.MenuInPlaceEditor
		utmVal.Tools("InPlaceEditor").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		' The caption comes from MenuResetWindowPos, whose name does not match the key "Reset
		' Floating Windows", so search by resource name when changing this text.
		utmVal.Tools("Reset Floating Windows").SharedProps.Caption = My.Resources.frmValidation_lng.MenuResetWindowPos
		utmVal.Tools("Reset Floating Windows").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("ZoomTo").SharedProps.Caption = My.Resources.frmValidation_lng.MenuZoomTo
		utmVal.Tools("ZoomTo").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		' Twelve zoom-target tools follow: first, current and last page, each at four corners. All
		' of them take Category_View, and each caption resource name is the key prefixed with
		' Menu.
		utmVal.Tools("FirstPageTopLeft").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuFirstPageTopLeft
		utmVal.Tools("FirstPageTopLeft").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("FirstPageTopRight").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuFirstPageTopRight
		utmVal.Tools("FirstPageTopRight").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("FirstPageBottomLeft").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuFirstPageBottomLeft
		utmVal.Tools("FirstPageBottomLeft").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("FirstPageBottomRight").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuFirstPageBottomRight
		utmVal.Tools("FirstPageBottomRight").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("CurrentPageTopLeft").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuCurrentPageTopLeft
		utmVal.Tools("CurrentPageTopLeft").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("CurrentPageTopRight").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuCurrentPageTopRight
		utmVal.Tools("CurrentPageTopRight").SharedProps.Category = My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("CurrentPageBottomLeft").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuCurrentPageBottomLeft
		utmVal.Tools("CurrentPageBottomLeft").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("CurrentPageBottomRight").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuCurrentPageBottomRight
		utmVal.Tools("CurrentPageBottomRight").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("LastPageTopLeft").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuLastPageTopLeft
		utmVal.Tools("LastPageTopLeft").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("LastPageTopRight").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuLastPageTopRight
		utmVal.Tools("LastPageTopRight").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("LastPageBottomLeft").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuLastPageBottomLeft
		utmVal.Tools("LastPageBottomLeft").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("LastPageBottomRight").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuLastPageBottomRight
		utmVal.Tools("LastPageBottomRight").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		' Showing and inserting annotations are also grouped under View, not under Page or
		' Document.
		utmVal.Tools("ShowAnnotations").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuShowAnnotations
		utmVal.Tools("ShowAnnotations").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		utmVal.Tools("InsertAnnotation").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuInsertAnnotation
		utmVal.Tools("InsertAnnotation").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_View

		' The four folder navigation tools form the Category_Folder group, which matches the
		' Folder toolbar and menu renamed elsewhere in this method.
		utmVal.Tools("FirstFolder").SharedProps.Caption = My.Resources.frmValidation_lng.MenuFirstFolder
		utmVal.Tools("FirstFolder").SharedProps.Category = My.Resources.frmValidation_lng.Category_Folder

		utmVal.Tools("PreviousFolder").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPreviousFolder
		utmVal.Tools("PreviousFolder").SharedProps.Category = My.Resources.frmValidation_lng.Category_Folder

		utmVal.Tools("NextFolder").SharedProps.Caption = My.Resources.frmValidation_lng.MenuNextFolder
		utmVal.Tools("NextFolder").SharedProps.Category = My.Resources.frmValidation_lng.Category_Folder

		utmVal.Tools("LastFolder").SharedProps.Caption = My.Resources.frmValidation_lng.MenuLastFolder
		utmVal.Tools("LastFolder").SharedProps.Category = My.Resources.frmValidation_lng.Category_Folder

		' Document navigation, GoToDocument and Confirm use Category_Document. Confirm takes its
		' caption from MenuConfirmDocument, whose name does not match the key.
		utmVal.Tools("FirstDocument").SharedProps.Caption = My.Resources.frmValidation_lng.MenuFirstDocument
		utmVal.Tools("FirstDocument").SharedProps.Category = My.Resources.frmValidation_lng.Category_Document

		utmVal.Tools("PreviousDocument").SharedProps.Caption = My.Resources.frmValidation_lng.MenuPreviousDocument
		utmVal.Tools("PreviousDocument").SharedProps.Category = My.Resources.frmValidation_lng.Category_Document

		utmVal.Tools("NextDocument").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuNextDocument
		utmVal.Tools("NextDocument").SharedProps.Category = My.Resources.frmValidation_lng.Category_Document

		utmVal.Tools("LastDocument").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuLastDocument
		utmVal.Tools("LastDocument").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_Document

		utmVal.Tools("GoToDocument").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuGoToDocument
		utmVal.Tools("GoToDocument").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_Document

		utmVal.Tools("Confirm").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuConfirmDocument
		utmVal.Tools("Confirm").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_Document

		' The two online-learning tools are the only ones in this method given a ToolTipText. It
		' comes from separate ToolTip resources, so the hover text can differ from the caption.
		utmVal.Tools("OnlineLearningGeneric").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuOnlineLearningGeneric
		utmVal.Tools("OnlineLearningGeneric").SharedProps.ToolTipText =
			My.Resources.frmValidation_lng.ToolTipOnlineLearningGeneric
		utmVal.Tools("OnlineLearningGeneric").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_Document

		utmVal.Tools("OnlineLearningSpecific").SharedProps.Caption =
			My.Resources.frmValidation_lng.MenuOnlineLearningSpecific
		utmVal.Tools("OnlineLearningSpecific").SharedProps.ToolTipText =
			My.Resources.frmValidation_lng.ToolTipOnlineLearningSpecific
		utmVal.Tools("OnlineLearningSpecific").SharedProps.Category =
			My.Resources.frmValidation_lng.Category_Document

		' Toolbars form a separate collection from Tools, so a toolbar and a tool can share a key
		' such as "Document" and each gets its own text. Seven toolbars are renamed here; there is
		' no Help or Options toolbar among them.
		utmVal.Toolbars("Document").Text = My.Resources.frmValidation_lng.Toolbar_Document
		utmVal.Toolbars("View").Text = My.Resources.frmValidation_lng.Toolbar_View
		utmVal.Toolbars("Batch").Text = My.Resources.frmValidation_lng.Toolbar_Batch
		utmVal.Toolbars("Page").Text = My.Resources.frmValidation_lng.Toolbar_Page
		utmVal.Toolbars("Field").Text = My.Resources.frmValidation_lng.Toolbar_Field
		utmVal.Toolbars("Edit").Text = My.Resources.frmValidation_lng.Toolbar_Edit
		utmVal.Toolbars("Folder").Text = My.Resources.frmValidation_lng.Toolbar_Folder

		' The same resource string goes to both OnText and OffText of each keyboard panel, so the
		' label reads the same whatever the state of Insert, Num Lock or Caps Lock. Any on/off
		' distinction must come from the panel's other settings.
		stbValidation.Panels("Keyboard").KeyStateInfo.OffText =
			My.Resources.frmValidation_lng.Keyboard_Insert
		stbValidation.Panels("Keyboard").KeyStateInfo.OnText =
			My.Resources.frmValidation_lng.Keyboard_Insert
		stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OffText =
			My.Resources.frmValidation_lng.Keyboard_NumLock
		stbValidation.Panels("KeyboardNumLock").KeyStateInfo.OnText =
			My.Resources.frmValidation_lng.Keyboard_NumLock
		stbValidation.Panels("KeyboardCaps").KeyStateInfo.OffText =
			My.Resources.frmValidation_lng.Keyboard_CapsLock
		stbValidation.Panels("KeyboardCaps").KeyStateInfo.OnText =
			My.Resources.frmValidation_lng.Keyboard_CapsLock

		' EditBatch is the only tool given a Tag in this method. The tag is assigned before
		' DefineAcceleratorKeys receives utmVal, so that call can already read it on this tool.
		utmVal.Tools("EditBatch").Tag = "NoAccelerator"

		' The path string is passed verbatim. Visual Basic does not treat a backslash as an
		' escape, so each backslash is literal. Accelerators are defined as the final step, after
		' every caption, category and the EditBatch tag are in place.
		modToolbar.DefineAcceleratorKeys(utmVal, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
	End Sub

#End Region

End Class
