Option Strict Off
Option Explicit On
Partial Class frmValidation
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidation))
		Dim OptionSet1 As New Infragistics.Win.UltraWinToolbars.OptionSet("ValidationMode")
		Dim UltraToolbar1 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Document")
		Dim ButtonTool1 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
		Dim ButtonTool2 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
		Dim ButtonTool3 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
		Dim ButtonTool4 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
		Dim ButtonTool261 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
		Dim StateButtonTool1 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningGeneric", "")
		Dim StateButtonTool2 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningSpecific", "")
		Dim UltraToolbar2 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu")
		Dim PopupMenuTool1 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
		Dim PopupMenuTool2 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
		Dim PopupMenuTool3 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
		Dim PopupMenuTool4 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
		Dim PopupMenuTool5 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
		Dim PopupMenuTool6 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
		Dim PopupMenuTool7 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
		Dim PopupMenuTool8 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
		Dim PopupMenuTool9 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
		Dim UltraToolbar3 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("View")
		Dim ButtonTool5 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
		Dim ButtonTool6 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
		Dim ButtonTool7 As New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
		Dim StateButtonTool3 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
		Dim StateButtonTool26 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
		Dim UltraToolbar4 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Batch")
		Dim ButtonTool8 As New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
		Dim ButtonTool9 As New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
		Dim ButtonTool10 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
		Dim StateButtonTool4 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("EditBatch", "")
		Dim UltraToolbar5 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Page")
		Dim ButtonTool11 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
		Dim ButtonTool12 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
		Dim ButtonTool13 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
		Dim ButtonTool14 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
		Dim ButtonTool15 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
		Dim ButtonTool16 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
		Dim ButtonTool17 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousInvalidField")
		Dim UltraToolbar6 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Field")
		Dim ButtonTool18 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
		Dim ButtonTool19 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllFields")
		Dim ButtonTool269 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ForceAllFieldsValid")
		Dim UltraToolbar7 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Edit")
		Dim ButtonTool20 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
		Dim ButtonTool21 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
		Dim ButtonTool22 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
		Dim ButtonTool23 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
		Dim ButtonTool24 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
		Dim UltraToolbar8 As New Infragistics.Win.UltraWinToolbars.UltraToolbar("Folder")
		Dim ButtonTool25 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
		Dim ButtonTool26 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
		Dim ButtonTool27 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
		Dim ButtonTool28 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
		Dim PopupMenuTool10 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
		Dim ButtonTool29 As New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
		Dim ButtonTool30 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
		Dim ButtonTool31 As New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
		Dim StateButtonTool5 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("EditBatch", "")
		Dim ButtonTool32 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AutoFoldering")
		Dim ButtonTool33 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
		Dim ButtonTool34 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
		Dim PopupMenuTool11 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
		Dim ButtonTool35 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
		Dim ButtonTool36 As New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
		Dim PopupMenuTool12 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
		Dim StateButtonTool6 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningGeneric", "")
		Dim StateButtonTool7 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningSpecific", "")
		Dim ButtonTool37 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
		Dim ButtonTool38 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
		Dim ButtonTool39 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
		Dim ButtonTool40 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
		Dim ButtonTool41 As New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
		Dim ButtonTool260 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
		Dim ButtonTool42 As New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
		Dim ButtonTool43 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
		Dim Appearance2 As New Infragistics.Win.Appearance()
		Dim ButtonTool44 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
		Dim Appearance3 As New Infragistics.Win.Appearance()
		Dim ButtonTool45 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
		Dim Appearance4 As New Infragistics.Win.Appearance()
		Dim ButtonTool46 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
		Dim Appearance5 As New Infragistics.Win.Appearance()
		Dim ButtonTool47 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
		Dim Appearance6 As New Infragistics.Win.Appearance()
		Dim ButtonTool48 As New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
		Dim PopupMenuTool13 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
		Dim ButtonTool50 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
		Dim ButtonTool51 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
		Dim ButtonTool52 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
		Dim ButtonTool53 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
		Dim ButtonTool54 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
		Dim ButtonTool55 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
		Dim ButtonTool56 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
		Dim PopupMenuTool14 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
		Dim ButtonTool57 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
		Dim ButtonTool58 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
		Dim ButtonTool59 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
		Dim ButtonTool60 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
		Dim ButtonTool61 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
		Dim ButtonTool62 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllFields")
		Dim PopupMenuTool15 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
		Dim ButtonTool63 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
		Dim ButtonTool64 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
		Dim ButtonTool65 As New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
		Dim ButtonTool267 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FitToWidth")
		Dim PopupMenuTool16 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
		Dim StateButtonTool8 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
		Dim StateButtonTool27 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
		Dim StateButtonTool28 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
		Dim StateButtonTool9 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image", "")
		Dim StateButtonTool10 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
		Dim StateButtonTool11 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("Re-classification", "")
		Dim PopupMenuTool17 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
		Dim PopupMenuTool18 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InPlaceEditor")
		Dim ButtonTool66 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
		Dim ButtonTool67 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
		Dim Appearance7 As New Infragistics.Win.Appearance()
		Dim ButtonTool68 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
		Dim Appearance8 As New Infragistics.Win.Appearance()
		Dim ButtonTool69 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
		Dim Appearance9 As New Infragistics.Win.Appearance()
		Dim ButtonTool70 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
		Dim Appearance10 As New Infragistics.Win.Appearance()
		Dim ButtonTool71 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
		Dim Appearance11 As New Infragistics.Win.Appearance()
		Dim ButtonTool72 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
		Dim Appearance12 As New Infragistics.Win.Appearance()
		Dim ButtonTool73 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
		Dim Appearance13 As New Infragistics.Win.Appearance()
		Dim ButtonTool74 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllFields")
		Dim Appearance14 As New Infragistics.Win.Appearance()
		Dim ButtonTool75 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
		Dim Appearance15 As New Infragistics.Win.Appearance()
		Dim ButtonTool76 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
		Dim Appearance16 As New Infragistics.Win.Appearance()
		Dim ButtonTool77 As New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
		Dim Appearance17 As New Infragistics.Win.Appearance()
		Dim ButtonTool78 As New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
		Dim Appearance18 As New Infragistics.Win.Appearance()
		Dim ButtonTool79 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
		Dim Appearance19 As New Infragistics.Win.Appearance()
		Dim ButtonTool80 As New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
		Dim Appearance20 As New Infragistics.Win.Appearance()
		Dim PopupMenuTool19 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
		Dim ButtonTool81 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
		Dim ButtonTool82 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
		Dim ButtonTool83 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
		Dim ButtonTool84 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
		Dim ButtonTool85 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
		Dim ButtonTool86 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
		Dim ButtonTool89 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateFolder")
		Dim ButtonTool49 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateDocument")
		Dim ButtonTool87 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPage")
		Dim ButtonTool160 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPageBefore")
		Dim ButtonTool88 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocument")
		Dim ButtonTool178 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocumentBefore")
		Dim ButtonTool91 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
		Dim ButtonTool90 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Merge")
		Dim ButtonTool92 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
		Dim ButtonTool93 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
		Dim ButtonTool94 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ACFields")
		Dim ButtonTool95 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
		Dim Appearance21 As New Infragistics.Win.Appearance()
		Dim ButtonTool96 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
		Dim Appearance22 As New Infragistics.Win.Appearance()
		Dim ButtonTool97 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
		Dim PopupMenuTool20 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
		Dim ButtonTool98 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
		Dim ButtonTool99 As New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
		Dim ButtonTool100 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
		Dim ButtonTool101 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
		Dim ButtonTool102 As New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
		Dim Appearance23 As New Infragistics.Win.Appearance()
		Dim ButtonTool103 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
		Dim ButtonTool104 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
		Dim Appearance24 As New Infragistics.Win.Appearance()
		Dim ButtonTool105 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
		Dim Appearance25 As New Infragistics.Win.Appearance()
		Dim ButtonTool106 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
		Dim Appearance26 As New Infragistics.Win.Appearance()
		Dim ButtonTool107 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousInvalidField")
		Dim Appearance27 As New Infragistics.Win.Appearance()
		Dim ButtonTool108 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
		Dim StateButtonTool12 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image", "")
		Dim ButtonTool109 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
		Dim Appearance28 As New Infragistics.Win.Appearance()
		Dim ButtonTool110 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
		Dim ButtonTool111 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
		Dim Appearance29 As New Infragistics.Win.Appearance()
		Dim ButtonTool112 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
		Dim Appearance30 As New Infragistics.Win.Appearance()
		Dim ButtonTool113 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
		Dim Appearance31 As New Infragistics.Win.Appearance()
		Dim ButtonTool114 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
		Dim Appearance32 As New Infragistics.Win.Appearance()
		Dim PopupMenuTool21 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
		Dim ButtonTool115 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
		Dim ButtonTool116 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
		Dim ButtonTool117 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
		Dim ButtonTool118 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
		Dim ButtonTool119 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateDocument")
		Dim ButtonTool120 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
		Dim Appearance33 As New Infragistics.Win.Appearance()
		Dim StateButtonTool13 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
		Dim StateButtonTool14 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningGeneric", "")
		Dim Appearance34 As New Infragistics.Win.Appearance()
		Dim StateButtonTool15 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("EditBatch", "")
		Dim Appearance35 As New Infragistics.Win.Appearance()
		Dim StateButtonTool16 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("Re-classification", "")
		Dim Appearance36 As New Infragistics.Win.Appearance()
		Dim ButtonTool121 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
		Dim ButtonTool122 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
		Dim ButtonTool123 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatInPlaceEditor")
		Dim ButtonTool124 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockInplaceEditor")
		Dim PopupMenuTool22 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeInplaceEditor")
		Dim ButtonTool125 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeInplaceEditorBottom")
		Dim ButtonTool126 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeInplaceEditorTop")
		Dim PopupMenuTool23 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
		Dim ButtonTool127 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerLeft")
		Dim ButtonTool128 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerRight")
		Dim ButtonTool129 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerTop")
		Dim ButtonTool130 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerBottom")
		Dim ButtonTool131 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeInplaceEditorBottom")
		Dim ButtonTool132 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeInplaceEditorTop")
		Dim ButtonTool133 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerLeft")
		Dim ButtonTool134 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerRight")
		Dim ButtonTool135 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerTop")
		Dim ButtonTool136 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerBottom")
		Dim PopupMenuTool24 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
		Dim ButtonTool137 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
		Dim ButtonTool138 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
		Dim PopupMenuTool25 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
		Dim PopupMenuTool26 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InPlaceEditor")
		Dim ButtonTool139 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatInPlaceEditor")
		Dim ButtonTool140 As New Infragistics.Win.UltraWinToolbars.ButtonTool("DockInplaceEditor")
		Dim PopupMenuTool27 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeInplaceEditor")
		Dim ButtonTool141 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
		Dim PopupMenuTool28 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("EditBatchContext")
		Dim ButtonTool142 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateDocument")
		Dim ButtonTool143 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
		Dim ButtonTool144 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
		Dim ButtonTool145 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
		Dim ButtonTool146 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateFolder")
		Dim Appearance37 As New Infragistics.Win.Appearance()
		Dim ButtonTool147 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
		Dim Appearance38 As New Infragistics.Win.Appearance()
		Dim ButtonTool148 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
		Dim Appearance39 As New Infragistics.Win.Appearance()
		Dim ButtonTool149 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
		Dim Appearance40 As New Infragistics.Win.Appearance()
		Dim ButtonTool150 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Merge")
		Dim ButtonTool151 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
		Dim ButtonTool152 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ACFields")
		Dim Appearance41 As New Infragistics.Win.Appearance()
		Dim PopupMenuTool29 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page_Edit")
		Dim ButtonTool153 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
		Dim ButtonTool154 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
		Dim ButtonTool155 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
		Dim ButtonTool156 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
		Dim ButtonTool157 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
		Dim ButtonTool158 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
		Dim ButtonTool270 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateDocument")
		Dim ButtonTool159 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPageBefore")
		Dim ButtonTool161 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
		Dim ButtonTool162 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
		Dim ButtonTool163 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
		Dim ButtonTool164 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
		Dim ButtonTool165 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
		Dim ButtonTool166 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
		Dim ButtonTool167 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
		Dim ButtonTool168 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
		Dim PopupMenuTool30 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Edit")
		Dim ButtonTool169 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
		Dim ButtonTool170 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
		Dim ButtonTool171 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
		Dim ButtonTool172 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
		Dim ButtonTool173 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
		Dim ButtonTool174 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
		Dim ButtonTool175 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateFolder")
		Dim ButtonTool271 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPage")
		Dim ButtonTool265 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocumentBefore")
		Dim ButtonTool176 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
		Dim ButtonTool177 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Merge")
		Dim StateButtonTool17 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningGeneric", "")
		Dim ButtonTool180 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
		Dim ButtonTool181 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
		Dim ButtonTool182 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
		Dim ButtonTool183 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
		Dim ButtonTool184 As New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
		Dim PopupMenuTool31 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder_Edit")
		Dim ButtonTool185 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
		Dim ButtonTool186 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
		Dim ButtonTool187 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
		Dim ButtonTool188 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
		Dim ButtonTool189 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateFolder")
		Dim ButtonTool190 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocument")
		Dim ButtonTool191 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Split")
		Dim ButtonTool192 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Merge")
		Dim ButtonTool193 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
		Dim ButtonTool194 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
		Dim ButtonTool195 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
		Dim ButtonTool196 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
		Dim PopupMenuTool32 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Edit")
		Dim ButtonTool272 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
		Dim ButtonTool273 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
		Dim ButtonTool197 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
		Dim ButtonTool198 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateFolder")
		Dim ButtonTool199 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocument")
		Dim StateButtonTool18 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("EditBatch", "")
		Dim ButtonTool200 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AutoFoldering")
		Dim ButtonTool201 As New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
		Dim ButtonTool202 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
		Dim ButtonTool203 As New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
		Dim ButtonTool204 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPage")
		Dim PopupMenuTool33 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Context")
		Dim ButtonTool205 As New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
		Dim ButtonTool206 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
		Dim ButtonTool207 As New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
		Dim StateButtonTool19 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("EditBatch", "")
		Dim ButtonTool208 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ACFields")
		Dim PopupMenuTool34 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder_Context")
		Dim ButtonTool209 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
		Dim ButtonTool210 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
		Dim ButtonTool211 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
		Dim ButtonTool212 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
		Dim ButtonTool213 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ACFields")
		Dim PopupMenuTool35 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Context")
		Dim ButtonTool214 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
		Dim ButtonTool215 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
		Dim StateButtonTool20 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningGeneric", "")
		Dim StateButtonTool21 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningSpecific", "")
		Dim ButtonTool216 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
		Dim ButtonTool217 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
		Dim ButtonTool218 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
		Dim ButtonTool219 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
		Dim ButtonTool220 As New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
		Dim ButtonTool221 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ACFields")
		Dim PopupMenuTool36 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page_Context")
		Dim ButtonTool222 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
		Dim ButtonTool223 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
		Dim ButtonTool224 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateLeft")
		Dim ButtonTool225 As New Infragistics.Win.UltraWinToolbars.ButtonTool("RotateRight")
		Dim ButtonTool226 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
		Dim ButtonTool227 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
		Dim ButtonTool228 As New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
		Dim ButtonTool229 As New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
		Dim ButtonTool230 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
		Dim ButtonTool231 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AutoFoldering")
		Dim ButtonTool232 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocument")
		Dim StateButtonTool22 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
		Dim Appearance42 As New Infragistics.Win.Appearance()
		Dim PopupMenuTool37 As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
		Dim ButtonTool233 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
		Dim ButtonTool234 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
		Dim ButtonTool235 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
		Dim ButtonTool236 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
		Dim ButtonTool237 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopLeft")
		Dim ButtonTool238 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopRight")
		Dim ButtonTool239 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomLeft")
		Dim ButtonTool240 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomRight")
		Dim ButtonTool241 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopLeft")
		Dim ButtonTool242 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopRight")
		Dim ButtonTool243 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomLeft")
		Dim ButtonTool244 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomRight")
		Dim ButtonTool245 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
		Dim ButtonTool246 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
		Dim ButtonTool247 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
		Dim ButtonTool248 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
		Dim ButtonTool249 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopLeft")
		Dim ButtonTool250 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopRight")
		Dim ButtonTool251 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomLeft")
		Dim ButtonTool252 As New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomRight")
		Dim ButtonTool253 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopLeft")
		Dim ButtonTool254 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopRight")
		Dim ButtonTool255 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomLeft")
		Dim ButtonTool256 As New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomRight")
		Dim ButtonTool257 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDocumentBefore")
		Dim ButtonTool258 As New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPageBefore")
		Dim StateButtonTool23 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("OnlineLearningSpecific", "")
		Dim Appearance43 As New Infragistics.Win.Appearance()
		Dim ButtonTool259 As New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirm")
		Dim Appearance54 As New Infragistics.Win.Appearance()
		Dim StateButtonTool24 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
		Dim Appearance55 As New Infragistics.Win.Appearance()
		Dim StateButtonTool25 As New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
		Dim Appearance56 As New Infragistics.Win.Appearance()
		Dim ButtonTool179 As New Infragistics.Win.UltraWinToolbars.ButtonTool("FitToWidth")
		Dim Appearance57 As New Infragistics.Win.Appearance()
		Dim ButtonTool268 As New Infragistics.Win.UltraWinToolbars.ButtonTool("ForceAllFieldsValid")
		Dim Appearance58 As New Infragistics.Win.Appearance()
		Dim Appearance59 As New Infragistics.Win.Appearance()
		Dim UltraStatusPanel1 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim UltraStatusPanel2 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim UltraStatusPanel3 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim UltraStatusPanel4 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim UltraStatusPanel5 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim UltraStatusPanel6 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim UltraStatusPanel7 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim UltraStatusPanel8 As New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
		Dim DockAreaPane1 As New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft, New System.Guid("19305325-231c-4e1e-9f0f-5afde825029c"))
		Dim DockableControlPane1 As New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("93eac947-a3d6-424d-ac90-9a8cb4f084ec"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("19305325-231c-4e1e-9f0f-5afde825029c"), -1)
		Dim Appearance1 As New Infragistics.Win.Appearance()
		Me.BatchView1 = New Galtarix.Validation.BatchView()
		Me.Form1_Fill_Panel = New System.Windows.Forms.Panel()
		Me.ctlValidation1_Panel = New System.Windows.Forms.Panel()
		Me.CtlValidation1 = New Galtarix.Validation.ctlValidation()
		Me.picBackground = New System.Windows.Forms.PictureBox()
		Me.ctlViewer1_Panel = New System.Windows.Forms.Panel()
		Me.CtlViewer1 = New Galtarix.Validation.DocViewer()
		Me._frmValidation_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
		Me.utmVal = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
		Me._frmValidation_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
		Me._frmValidation_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
		Me._frmValidation_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
		Me.stbValidation = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
		Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
		Me.TimerPolling = New System.Windows.Forms.Timer(Me.components)
		Me.dockVal = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
		Me._frmValidationUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
		Me._frmValidationUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
		Me._frmValidationUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
		Me._frmValidationUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
		Me._frmValidationAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
		Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
		Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow()
		Me.Form1_Fill_Panel.SuspendLayout()
		Me.ctlValidation1_Panel.SuspendLayout()
		CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ctlViewer1_Panel.SuspendLayout()
		CType(Me.utmVal, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dockVal, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.WindowDockingArea1.SuspendLayout()
		Me.DockableWindow1.SuspendLayout()
		Me.SuspendLayout()
		'
		'BatchView1
		'
		Me.BatchView1.AllowAdd = True
		Me.BatchView1.AllowBatchEditing = False
		Me.BatchView1.AllowCopyDocument = True
		Me.BatchView1.AllowCopyPage = True
		Me.BatchView1.AllowDelete = False
		Me.BatchView1.AllowDrag = False
		Me.BatchView1.AllowMoveDocument = True
		Me.BatchView1.AllowMoveFolder = True
		Me.BatchView1.AllowMovePage = True
		Me.BatchView1.AllowMultiSelect = False
		Me.BatchView1.AllowRenameFolder = True
		Me.BatchView1.AllowSorting = False
		Me.BatchView1.BatchIcon = CType(resources.GetObject("BatchView1.BatchIcon"), System.Drawing.Icon)
		Me.BatchView1.BatchInvalidIcon = CType(resources.GetObject("BatchView1.BatchInvalidIcon"), System.Drawing.Icon)
		Me.BatchView1.ColumnCount = 1
		Me.BatchView1.DisplayBatchNode = True
		Me.BatchView1.DisplayColumnHeaders = True
		Me.BatchView1.DisplayPages = True
		Me.BatchView1.DisplayRowNumbers = True
		Me.BatchView1.DisplayScriptErrorMessages = True
		resources.ApplyResources(Me.BatchView1, "BatchView1")
		Me.BatchView1.DocumentCutIcon = CType(resources.GetObject("BatchView1.DocumentCutIcon"), System.Drawing.Icon)
		Me.BatchView1.DocumentIcon = CType(resources.GetObject("BatchView1.DocumentIcon"), System.Drawing.Icon)
		Me.BatchView1.DocumentInvalidCutIcon = CType(resources.GetObject("BatchView1.DocumentInvalidCutIcon"), System.Drawing.Icon)
		Me.BatchView1.DocumentInvalidIcon = CType(resources.GetObject("BatchView1.DocumentInvalidIcon"), System.Drawing.Icon)
		Me.BatchView1.FolderCutIcon = CType(resources.GetObject("BatchView1.FolderCutIcon"), System.Drawing.Icon)
		Me.BatchView1.FolderIcon = CType(resources.GetObject("BatchView1.FolderIcon"), System.Drawing.Icon)
		Me.BatchView1.FolderInvalidCutIcon = CType(resources.GetObject("BatchView1.FolderInvalidCutIcon"), System.Drawing.Icon)
		Me.BatchView1.FolderInvalidIcon = CType(resources.GetObject("BatchView1.FolderInvalidIcon"), System.Drawing.Icon)
		Me.BatchView1.HeaderText = Nothing
		Me.BatchView1.MaxRetrySeconds = 0
		Me.BatchView1.MilliSecondsBetweenTries = 0
		Me.BatchView1.Name = "BatchView1"
		Me.BatchView1.PageCutIcon = CType(resources.GetObject("BatchView1.PageCutIcon"), System.Drawing.Icon)
		Me.BatchView1.PageIcon = CType(resources.GetObject("BatchView1.PageIcon"), System.Drawing.Icon)
		Me.BatchView1.PagePDFIcon = CType(resources.GetObject("BatchView1.PagePDFIcon"), System.Drawing.Icon)
		Me.BatchView1.RotateImagesOnDisk = False
		Me.BatchView1.ScriptEventsEnabled = True
		Me.BatchView1.SelectFirstDocumentOnFolderChange = True
		Me.BatchView1.SelectFirstPageOnDocumentChange = True
		Me.BatchView1.StateMode = Galtarix.Validation.BatchView.Mode.None
		Me.BatchView1.SupportHighAvailability = False
		Me.BatchView1.SupportMultiPageTif = True
		Me.BatchView1.TrainedDocumentCutIcon = CType(resources.GetObject("BatchView1.TrainedDocumentCutIcon"), System.Drawing.Icon)
		Me.BatchView1.TrainedDocumentIcon = CType(resources.GetObject("BatchView1.TrainedDocumentIcon"), System.Drawing.Icon)
		Me.BatchView1.TrainedDocumentInvalidCutIcon = CType(resources.GetObject("BatchView1.TrainedDocumentInvalidCutIcon"), System.Drawing.Icon)
		Me.BatchView1.TrainedDocumentInvalidIcon = CType(resources.GetObject("BatchView1.TrainedDocumentInvalidIcon"), System.Drawing.Icon)
		Me.BatchView1.ViewMode = Galtarix.Validation.ViewMode.List
		'
		'Form1_Fill_Panel
		'
		Me.Form1_Fill_Panel.Controls.Add(Me.ctlValidation1_Panel)
		Me.Form1_Fill_Panel.Controls.Add(Me.picBackground)
		Me.Form1_Fill_Panel.Controls.Add(Me.ctlViewer1_Panel)
		Me.Form1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
		resources.ApplyResources(Me.Form1_Fill_Panel, "Form1_Fill_Panel")
		Me.Form1_Fill_Panel.Name = "Form1_Fill_Panel"
		'
		'ctlValidation1_Panel
		'
		Me.ctlValidation1_Panel.Controls.Add(Me.CtlValidation1)
		resources.ApplyResources(Me.ctlValidation1_Panel, "ctlValidation1_Panel")
		Me.ctlValidation1_Panel.Name = "ctlValidation1_Panel"
		'
		'CtlValidation1
		'
		Me.CtlValidation1.AutomaticFocus = True
		Me.CtlValidation1.DefaultLeftMouseAction = Galtarix.Validation.UserSettings.eLeftMouseAction.AnnotationSelect
		resources.ApplyResources(Me.CtlValidation1, "CtlValidation1")
		Me.CtlValidation1.InsertMode = True
		Me.CtlValidation1.Modified = False
		Me.CtlValidation1.Name = "CtlValidation1"
		Me.CtlValidation1.ShowClassCombo = True
		Me.CtlValidation1.ShowColorImage = True
		Me.CtlValidation1.ShowWordPointer = True
		Me.CtlValidation1.TextColorInvalid = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(27, Byte), Integer))
		Me.CtlValidation1.TextColorValid = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(66, Byte), Integer))
		Me.CtlValidation1.ViewerHighlightColorInvalid = 8290044UI
		Me.CtlValidation1.ViewerHighlightColorValid = 11131800UI
		Me.CtlValidation1.ViewerWindowState = System.Windows.Forms.FormWindowState.Normal
		Me.CtlValidation1.ViewerZoomStep = CType(20, Double)
		Me.CtlValidation1.ViewerZoomValue = CType(100, Double)
		'
		'picBackground
		'
		resources.ApplyResources(Me.picBackground, "picBackground")
		Me.picBackground.Name = "picBackground"
		Me.picBackground.TabStop = False
		'
		'ctlViewer1_Panel
		'
		Me.ctlViewer1_Panel.Controls.Add(Me.CtlViewer1)
		resources.ApplyResources(Me.ctlViewer1_Panel, "ctlViewer1_Panel")
		Me.ctlViewer1_Panel.Name = "ctlViewer1_Panel"
		'
		'CtlViewer1
		'
		resources.ApplyResources(Me.CtlViewer1, "CtlViewer1")
		Me.CtlViewer1.ForeColor = System.Drawing.SystemColors.Control
		Me.CtlViewer1.MsgBoxTitle = Nothing
		Me.CtlViewer1.Name = "CtlViewer1"
		'
		'_frmValidation_Toolbars_Dock_Area_Left
		'
		Me._frmValidation_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmValidation_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
		Me._frmValidation_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
		Me._frmValidation_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Left, "_frmValidation_Toolbars_Dock_Area_Left")
		Me._frmValidation_Toolbars_Dock_Area_Left.Name = "_frmValidation_Toolbars_Dock_Area_Left"
		Me._frmValidation_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmVal
		'
		'utmVal
		'
		Me.utmVal.DesignerFlags = 1
		Me.utmVal.DockWithinContainer = Me
		Me.utmVal.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
		OptionSet1.AllowAllUp = False
		Me.utmVal.OptionSets.Add(OptionSet1)
		Me.utmVal.ShowFullMenusDelay = 500
		Me.utmVal.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
		UltraToolbar1.DockedColumn = 2
		UltraToolbar1.DockedRow = 1
		UltraToolbar1.FloatingLocation = New System.Drawing.Point(0, 273)
		UltraToolbar1.FloatingSize = New System.Drawing.Size(100, 88)
		ButtonTool1.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
		ButtonTool1.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
		ButtonTool2.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
		ButtonTool3.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
		ButtonTool4.ForceApplyResources = "SharedProps"
		ButtonTool261.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool261.SharedProps, "ButtonTool261.SharedProps")
		ButtonTool261.ForceApplyResources = "SharedProps"
		StateButtonTool1.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
		StateButtonTool1.ForceApplyResources = "SharedProps"
		resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
		StateButtonTool2.ForceApplyResources = "SharedProps"
		UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool261, StateButtonTool1, StateButtonTool2})
		resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
		UltraToolbar2.DockedColumn = 0
		UltraToolbar2.DockedRow = 0
		UltraToolbar2.FloatingLocation = New System.Drawing.Point(31, 121)
		UltraToolbar2.FloatingSize = New System.Drawing.Size(229, 41)
		UltraToolbar2.IsMainMenuBar = True
		resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
		PopupMenuTool1.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
		PopupMenuTool2.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool3.SharedProps, "PopupMenuTool3.SharedProps")
		PopupMenuTool3.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool4.SharedProps")
		PopupMenuTool4.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool5.SharedProps, "PopupMenuTool5.SharedProps")
		PopupMenuTool5.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool6.SharedProps")
		PopupMenuTool6.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool7.SharedProps, "PopupMenuTool7.SharedProps")
		PopupMenuTool7.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool8.SharedProps, "PopupMenuTool8.SharedProps")
		PopupMenuTool8.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool9.SharedProps, "PopupMenuTool9.SharedProps")
		PopupMenuTool9.ForceApplyResources = "SharedProps"
		UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7, PopupMenuTool8, PopupMenuTool9})
		UltraToolbar2.ShowInToolbarList = False
		resources.ApplyResources(UltraToolbar2, "UltraToolbar2")
		UltraToolbar3.DockedColumn = 4
		UltraToolbar3.DockedRow = 1
		UltraToolbar3.FloatingLocation = New System.Drawing.Point(48, 163)
		UltraToolbar3.FloatingSize = New System.Drawing.Size(166, 24)
		resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
		ButtonTool5.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
		ButtonTool6.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
		ButtonTool7.ForceApplyResources = "SharedProps"
		StateButtonTool3.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
		StateButtonTool3.ForceApplyResources = "SharedProps"
		StateButtonTool26.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(StateButtonTool26.SharedProps, "StateButtonTool26.SharedProps")
		StateButtonTool26.ForceApplyResources = "SharedProps"
		UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, StateButtonTool3, StateButtonTool26})
		resources.ApplyResources(UltraToolbar3, "UltraToolbar3")
		UltraToolbar4.DockedColumn = 0
		UltraToolbar4.DockedRow = 1
		UltraToolbar4.FloatingLocation = New System.Drawing.Point(82, 189)
		UltraToolbar4.FloatingSize = New System.Drawing.Size(166, 24)
		resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
		ButtonTool8.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
		ButtonTool9.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
		ButtonTool10.ForceApplyResources = "SharedProps"
		StateButtonTool4.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
		StateButtonTool4.ForceApplyResources = "SharedProps"
		UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10, StateButtonTool4})
		UltraToolbar4.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[True]
		UltraToolbar4.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[True]
		resources.ApplyResources(UltraToolbar4, "UltraToolbar4")
		UltraToolbar5.DockedColumn = 3
		UltraToolbar5.DockedRow = 1
		UltraToolbar5.FloatingLocation = New System.Drawing.Point(2391, 414)
		UltraToolbar5.FloatingSize = New System.Drawing.Size(155, 48)
		resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
		ButtonTool11.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
		ButtonTool12.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
		ButtonTool13.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool14.SharedProps")
		ButtonTool14.ForceApplyResources = "SharedProps"
		ButtonTool15.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool15.SharedProps")
		ButtonTool15.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool16.SharedProps")
		ButtonTool16.ForceApplyResources = "SharedProps"
		ButtonTool17.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
		ButtonTool17.ForceApplyResources = "SharedProps"
		UltraToolbar5.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17})
		resources.ApplyResources(UltraToolbar5, "UltraToolbar5")
		UltraToolbar6.DockedColumn = 6
		UltraToolbar6.DockedRow = 1
		resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
		ButtonTool18.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool19.SharedProps, "ButtonTool19.SharedProps")
		ButtonTool19.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool269.SharedProps, "ButtonTool269.SharedProps")
		ButtonTool269.ForceApplyResources = "SharedProps"
		UltraToolbar6.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool18, ButtonTool19, ButtonTool269})
		resources.ApplyResources(UltraToolbar6, "UltraToolbar6")
		UltraToolbar7.DockedColumn = 5
		UltraToolbar7.DockedRow = 1
		resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool20.SharedProps")
		ButtonTool20.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool21.SharedProps, "ButtonTool21.SharedProps")
		ButtonTool21.ForceApplyResources = "SharedProps"
		ButtonTool22.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool22.SharedProps, "ButtonTool22.SharedProps")
		ButtonTool22.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
		ButtonTool23.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool24.SharedProps, "ButtonTool24.SharedProps")
		ButtonTool24.ForceApplyResources = "SharedProps"
		UltraToolbar7.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24})
		resources.ApplyResources(UltraToolbar7, "UltraToolbar7")
		UltraToolbar8.DockedColumn = 1
		UltraToolbar8.DockedRow = 1
		UltraToolbar8.FloatingLocation = New System.Drawing.Point(27, 185)
		UltraToolbar8.FloatingSize = New System.Drawing.Size(107, 48)
		resources.ApplyResources(ButtonTool25.SharedProps, "ButtonTool25.SharedProps")
		ButtonTool25.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool26.SharedProps, "ButtonTool26.SharedProps")
		ButtonTool26.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool27.SharedProps, "ButtonTool27.SharedProps")
		ButtonTool27.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool28.SharedProps")
		ButtonTool28.ForceApplyResources = "SharedProps"
		UltraToolbar8.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28})
		UltraToolbar8.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[False]
		resources.ApplyResources(UltraToolbar8, "UltraToolbar8")
		Me.utmVal.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2, UltraToolbar3, UltraToolbar4, UltraToolbar5, UltraToolbar6, UltraToolbar7, UltraToolbar8})
		PopupMenuTool10.SharedProps.Caption = resources.GetString("resource.Caption")
		PopupMenuTool10.SharedProps.Category = resources.GetString("resource.Category")
		ButtonTool31.InstanceProps.IsFirstInGroup = True
		StateButtonTool5.InstanceProps.IsFirstInGroup = True
		ButtonTool32.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool32.SharedProps, "ButtonTool32.SharedProps")
		ButtonTool32.ForceApplyResources = "SharedProps"
		ButtonTool33.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool33.SharedProps, "ButtonTool33.SharedProps")
		ButtonTool33.ForceApplyResources = "SharedProps"
		PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool29, ButtonTool30, ButtonTool31, StateButtonTool5, ButtonTool32, ButtonTool33})
		ButtonTool34.SharedProps.Caption = resources.GetString("resource.Caption1")
		ButtonTool34.SharedProps.Category = resources.GetString("resource.Category1")
		ButtonTool34.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		PopupMenuTool11.SharedProps.Caption = resources.GetString("resource.Caption2")
		PopupMenuTool11.SharedProps.Category = resources.GetString("resource.Category2")
		resources.ApplyResources(ButtonTool35.SharedProps, "ButtonTool35.SharedProps")
		ButtonTool35.ForceApplyResources = "SharedProps"
		ButtonTool36.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool36.SharedProps, "ButtonTool36.SharedProps")
		ButtonTool36.ForceApplyResources = "SharedProps"
		PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool35, ButtonTool36})
		PopupMenuTool12.SharedProps.Caption = resources.GetString("resource.Caption3")
		PopupMenuTool12.SharedProps.Category = resources.GetString("resource.Category3")
		StateButtonTool6.InstanceProps.IsFirstInGroup = True
		ButtonTool37.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool41.SharedProps, "ButtonTool41.SharedProps")
		ButtonTool41.ForceApplyResources = "SharedProps"
		ButtonTool260.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool260.SharedProps, "ButtonTool260.SharedProps")
		ButtonTool260.ForceApplyResources = "SharedProps"
		PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool6, StateButtonTool7, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool41, ButtonTool260})
		ButtonTool42.SharedProps.Caption = resources.GetString("resource.Caption4")
		ButtonTool42.SharedProps.Category = resources.GetString("resource.Category4")
		ButtonTool42.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		Appearance2.Image = resources.GetObject("Appearance2.Image")
		resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
		resources.ApplyResources(Appearance2, "Appearance2")
		Appearance2.ForceApplyResources = "FontData|"
		ButtonTool43.SharedProps.AppearancesSmall.Appearance = Appearance2
		ButtonTool43.SharedProps.Caption = resources.GetString("resource.Caption5")
		ButtonTool43.SharedProps.Category = resources.GetString("resource.Category5")
		ButtonTool43.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
		Appearance3.Image = resources.GetObject("Appearance3.Image")
		resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
		resources.ApplyResources(Appearance3, "Appearance3")
		Appearance3.ForceApplyResources = "FontData|"
		ButtonTool44.SharedProps.AppearancesSmall.Appearance = Appearance3
		ButtonTool44.SharedProps.Caption = resources.GetString("resource.Caption6")
		ButtonTool44.SharedProps.Category = resources.GetString("resource.Category6")
		ButtonTool44.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF
		Appearance4.Image = resources.GetObject("Appearance4.Image")
		resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
		resources.ApplyResources(Appearance4, "Appearance4")
		Appearance4.ForceApplyResources = "FontData|"
		ButtonTool45.SharedProps.AppearancesSmall.Appearance = Appearance4
		ButtonTool45.SharedProps.Caption = resources.GetString("resource.Caption7")
		ButtonTool45.SharedProps.Category = resources.GetString("resource.Category7")
		ButtonTool45.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
		Appearance5.Image = resources.GetObject("Appearance5.Image")
		resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
		resources.ApplyResources(Appearance5, "Appearance5")
		Appearance5.ForceApplyResources = "FontData|"
		ButtonTool46.SharedProps.AppearancesSmall.Appearance = Appearance5
		ButtonTool46.SharedProps.Caption = resources.GetString("resource.Caption8")
		ButtonTool46.SharedProps.Category = resources.GetString("resource.Category8")
		ButtonTool46.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlP
		Appearance6.Image = resources.GetObject("Appearance6.Image")
		resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
		resources.ApplyResources(Appearance6, "Appearance6")
		Appearance6.ForceApplyResources = "FontData|"
		ButtonTool47.SharedProps.AppearancesSmall.Appearance = Appearance6
		ButtonTool47.SharedProps.Caption = resources.GetString("resource.Caption9")
		ButtonTool47.SharedProps.Category = resources.GetString("resource.Category9")
		ButtonTool47.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
		ButtonTool48.SharedProps.Caption = resources.GetString("resource.Caption10")
		ButtonTool48.SharedProps.Category = resources.GetString("resource.Category10")
		ButtonTool48.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool48.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlG
		PopupMenuTool13.SharedProps.Caption = resources.GetString("resource.Caption11")
		PopupMenuTool13.SharedProps.Category = resources.GetString("resource.Category11")
		ButtonTool50.InstanceProps.IsFirstInGroup = True
		ButtonTool52.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool52.SharedProps, "ButtonTool52.SharedProps")
		ButtonTool52.ForceApplyResources = "SharedProps"
		ButtonTool53.InstanceProps.IsFirstInGroup = True
		PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool50, ButtonTool51, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56})
		PopupMenuTool14.SharedProps.Caption = resources.GetString("resource.Caption12")
		PopupMenuTool14.SharedProps.Category = resources.GetString("resource.Category12")
		resources.ApplyResources(ButtonTool57.SharedProps, "ButtonTool57.SharedProps")
		ButtonTool57.ForceApplyResources = "SharedProps"
		ButtonTool58.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool58.SharedProps, "ButtonTool58.SharedProps")
		ButtonTool58.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool59.SharedProps, "ButtonTool59.SharedProps")
		ButtonTool59.ForceApplyResources = "SharedProps"
		ButtonTool61.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool61.SharedProps, "ButtonTool61.SharedProps")
		ButtonTool61.ForceApplyResources = "SharedProps"
		PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool57, ButtonTool58, ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62})
		PopupMenuTool15.SharedProps.Caption = resources.GetString("resource.Caption13")
		PopupMenuTool15.SharedProps.Category = resources.GetString("resource.Category13")
		resources.ApplyResources(ButtonTool267.SharedProps, "ButtonTool267.SharedProps")
		ButtonTool267.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool16.SharedProps, "PopupMenuTool16.SharedProps")
		PopupMenuTool16.ForceApplyResources = "SharedProps"
		StateButtonTool8.InstanceProps.IsFirstInGroup = True
		StateButtonTool27.InstanceProps.IsFirstInGroup = True
		StateButtonTool28.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
		resources.ApplyResources(StateButtonTool28.SharedProps, "StateButtonTool28.SharedProps")
		StateButtonTool28.ForceApplyResources = "SharedProps"
		StateButtonTool9.Checked = True
		StateButtonTool9.InstanceProps.IsFirstInGroup = True
		StateButtonTool9.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
		resources.ApplyResources(StateButtonTool9.SharedProps, "StateButtonTool9.SharedProps")
		StateButtonTool9.ForceApplyResources = "SharedProps"
		StateButtonTool10.Checked = True
		StateButtonTool10.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
		resources.ApplyResources(StateButtonTool10.SharedProps, "StateButtonTool10.SharedProps")
		StateButtonTool10.ForceApplyResources = "SharedProps"
		StateButtonTool11.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(StateButtonTool11.SharedProps, "StateButtonTool11.SharedProps")
		StateButtonTool11.ForceApplyResources = "SharedProps"
		PopupMenuTool17.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(PopupMenuTool17.SharedProps, "PopupMenuTool17.SharedProps")
		PopupMenuTool17.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool18.SharedProps, "PopupMenuTool18.SharedProps")
		PopupMenuTool18.ForceApplyResources = "SharedProps"
		ButtonTool66.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool66.SharedProps, "ButtonTool66.SharedProps")
		ButtonTool66.ForceApplyResources = "SharedProps"
		PopupMenuTool15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool63, ButtonTool64, ButtonTool65, ButtonTool267, PopupMenuTool16, StateButtonTool8, StateButtonTool27, StateButtonTool28, StateButtonTool9, StateButtonTool10, StateButtonTool11, PopupMenuTool17, PopupMenuTool18, ButtonTool66})
		Appearance7.Image = resources.GetObject("Appearance7.Image")
		resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
		resources.ApplyResources(Appearance7, "Appearance7")
		Appearance7.ForceApplyResources = "FontData|"
		ButtonTool67.SharedProps.AppearancesSmall.Appearance = Appearance7
		ButtonTool67.SharedProps.Caption = resources.GetString("resource.Caption14")
		ButtonTool67.SharedProps.Category = resources.GetString("resource.Category14")
		Appearance8.Image = resources.GetObject("Appearance8.Image")
		resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
		resources.ApplyResources(Appearance8, "Appearance8")
		Appearance8.ForceApplyResources = "FontData|"
		ButtonTool68.SharedProps.AppearancesSmall.Appearance = Appearance8
		ButtonTool68.SharedProps.Caption = resources.GetString("resource.Caption15")
		ButtonTool68.SharedProps.Category = resources.GetString("resource.Category15")
		ButtonTool68.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB
		Appearance9.Image = resources.GetObject("Appearance9.Image")
		resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
		resources.ApplyResources(Appearance9, "Appearance9")
		Appearance9.ForceApplyResources = "FontData|"
		ButtonTool69.SharedProps.AppearancesSmall.Appearance = Appearance9
		ButtonTool69.SharedProps.Caption = resources.GetString("resource.Caption16")
		ButtonTool69.SharedProps.Category = resources.GetString("resource.Category16")
		ButtonTool69.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlB
		Appearance10.Image = resources.GetObject("Appearance10.Image")
		resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
		resources.ApplyResources(Appearance10, "Appearance10")
		Appearance10.ForceApplyResources = "FontData|"
		ButtonTool70.SharedProps.AppearancesSmall.Appearance = Appearance10
		ButtonTool70.SharedProps.Caption = resources.GetString("resource.Caption17")
		ButtonTool70.SharedProps.Category = resources.GetString("resource.Category17")
		Appearance11.Image = resources.GetObject("Appearance11.Image")
		resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
		resources.ApplyResources(Appearance11, "Appearance11")
		Appearance11.ForceApplyResources = "FontData|"
		ButtonTool71.SharedProps.AppearancesSmall.Appearance = Appearance11
		ButtonTool71.SharedProps.Caption = resources.GetString("resource.Caption18")
		ButtonTool71.SharedProps.Category = resources.GetString("resource.Category18")
		Appearance12.Image = resources.GetObject("Appearance12.Image")
		resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
		resources.ApplyResources(Appearance12, "Appearance12")
		Appearance12.ForceApplyResources = "FontData|"
		ButtonTool72.SharedProps.AppearancesSmall.Appearance = Appearance12
		ButtonTool72.SharedProps.Caption = resources.GetString("resource.Caption19")
		ButtonTool72.SharedProps.Category = resources.GetString("resource.Category19")
		Appearance13.Image = resources.GetObject("Appearance13.Image")
		resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
		resources.ApplyResources(Appearance13, "Appearance13")
		Appearance13.ForceApplyResources = "FontData|"
		ButtonTool73.SharedProps.AppearancesSmall.Appearance = Appearance13
		ButtonTool73.SharedProps.Caption = resources.GetString("resource.Caption20")
		ButtonTool73.SharedProps.Category = resources.GetString("resource.Category20")
		Appearance14.Image = resources.GetObject("Appearance14.Image")
		resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
		resources.ApplyResources(Appearance14, "Appearance14")
		Appearance14.ForceApplyResources = "FontData|"
		ButtonTool74.SharedProps.AppearancesSmall.Appearance = Appearance14
		ButtonTool74.SharedProps.Caption = resources.GetString("resource.Caption21")
		ButtonTool74.SharedProps.Category = resources.GetString("resource.Category21")
		Appearance15.Image = resources.GetObject("Appearance15.Image")
		resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
		resources.ApplyResources(Appearance15, "Appearance15")
		Appearance15.ForceApplyResources = "FontData|"
		ButtonTool75.SharedProps.AppearancesSmall.Appearance = Appearance15
		ButtonTool75.SharedProps.Caption = resources.GetString("resource.Caption22")
		ButtonTool75.SharedProps.Category = resources.GetString("resource.Category22")
		Appearance16.Image = resources.GetObject("Appearance16.Image")
		resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
		resources.ApplyResources(Appearance16, "Appearance16")
		Appearance16.ForceApplyResources = "FontData|"
		ButtonTool76.SharedProps.AppearancesSmall.Appearance = Appearance16
		ButtonTool76.SharedProps.Caption = resources.GetString("resource.Caption23")
		ButtonTool76.SharedProps.Category = resources.GetString("resource.Category23")
		Appearance17.Image = resources.GetObject("Appearance17.Image")
		resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
		resources.ApplyResources(Appearance17, "Appearance17")
		Appearance17.ForceApplyResources = "FontData|"
		ButtonTool77.SharedProps.AppearancesSmall.Appearance = Appearance17
		ButtonTool77.SharedProps.Caption = resources.GetString("resource.Caption24")
		ButtonTool77.SharedProps.Category = resources.GetString("resource.Category24")
		Appearance18.Image = resources.GetObject("Appearance18.Image")
		resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
		resources.ApplyResources(Appearance18, "Appearance18")
		Appearance18.ForceApplyResources = "FontData|"
		ButtonTool78.SharedProps.AppearancesSmall.Appearance = Appearance18
		ButtonTool78.SharedProps.Caption = resources.GetString("resource.Caption25")
		ButtonTool78.SharedProps.Category = resources.GetString("resource.Category25")
		ButtonTool78.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlO
		Appearance19.Image = resources.GetObject("Appearance19.Image")
		resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
		resources.ApplyResources(Appearance19, "Appearance19")
		Appearance19.ForceApplyResources = "FontData|"
		ButtonTool79.SharedProps.AppearancesSmall.Appearance = Appearance19
		ButtonTool79.SharedProps.Caption = resources.GetString("resource.Caption26")
		ButtonTool79.SharedProps.Category = resources.GetString("resource.Category26")
		ButtonTool79.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlL
		Appearance20.Image = resources.GetObject("Appearance20.Image")
		resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
		resources.ApplyResources(Appearance20, "Appearance20")
		Appearance20.ForceApplyResources = "FontData|"
		ButtonTool80.SharedProps.AppearancesSmall.Appearance = Appearance20
		ButtonTool80.SharedProps.Caption = resources.GetString("resource.Caption27")
		ButtonTool80.SharedProps.Category = resources.GetString("resource.Category27")
		ButtonTool80.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlS
		PopupMenuTool19.SharedProps.Caption = resources.GetString("resource.Caption28")
		PopupMenuTool19.SharedProps.Category = resources.GetString("resource.Category28")
		ButtonTool83.InstanceProps.IsFirstInGroup = True
		ButtonTool86.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool86.SharedProps, "ButtonTool86.SharedProps")
		ButtonTool86.ForceApplyResources = "SharedProps"
		ButtonTool89.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool89.SharedProps, "ButtonTool89.SharedProps")
		ButtonTool89.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool49.SharedProps, "ButtonTool49.SharedProps")
		ButtonTool49.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool87.SharedProps, "ButtonTool87.SharedProps")
		ButtonTool87.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool160.SharedProps, "ButtonTool160.SharedProps")
		ButtonTool160.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool88.SharedProps, "ButtonTool88.SharedProps")
		ButtonTool88.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool178.SharedProps, "ButtonTool178.SharedProps")
		ButtonTool178.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool91.SharedProps, "ButtonTool91.SharedProps")
		ButtonTool91.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool90.SharedProps, "ButtonTool90.SharedProps")
		ButtonTool90.ForceApplyResources = "SharedProps"
		ButtonTool92.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool92.SharedProps, "ButtonTool92.SharedProps")
		ButtonTool92.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool93.SharedProps, "ButtonTool93.SharedProps")
		ButtonTool93.ForceApplyResources = "SharedProps"
		ButtonTool94.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool94.SharedProps, "ButtonTool94.SharedProps")
		ButtonTool94.ForceApplyResources = "SharedProps"
		PopupMenuTool19.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool81, ButtonTool82, ButtonTool83, ButtonTool84, ButtonTool85, ButtonTool86, ButtonTool89, ButtonTool49, ButtonTool87, ButtonTool160, ButtonTool88, ButtonTool178, ButtonTool91, ButtonTool90, ButtonTool92, ButtonTool93, ButtonTool94})
		Appearance21.Image = resources.GetObject("Appearance21.Image")
		resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
		resources.ApplyResources(Appearance21, "Appearance21")
		Appearance21.ForceApplyResources = "FontData|"
		ButtonTool95.SharedProps.AppearancesSmall.Appearance = Appearance21
		ButtonTool95.SharedProps.Caption = resources.GetString("resource.Caption29")
		ButtonTool95.SharedProps.Category = resources.GetString("resource.Category29")
		ButtonTool95.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
		Appearance22.Image = resources.GetObject("Appearance22.Image")
		resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
		resources.ApplyResources(Appearance22, "Appearance22")
		Appearance22.ForceApplyResources = "FontData|"
		ButtonTool96.SharedProps.AppearancesSmall.Appearance = Appearance22
		ButtonTool96.SharedProps.Caption = resources.GetString("resource.Caption30")
		ButtonTool96.SharedProps.Category = resources.GetString("resource.Category30")
		ButtonTool96.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlY
		ButtonTool97.SharedProps.Caption = resources.GetString("resource.Caption31")
		ButtonTool97.SharedProps.Category = resources.GetString("resource.Category31")
		ButtonTool97.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool97.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlR
		PopupMenuTool20.SharedProps.Caption = resources.GetString("resource.Caption32")
		PopupMenuTool20.SharedProps.Category = resources.GetString("resource.Category32")
		resources.ApplyResources(ButtonTool98.SharedProps, "ButtonTool98.SharedProps")
		ButtonTool98.ForceApplyResources = "SharedProps"
		ButtonTool99.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool99.SharedProps, "ButtonTool99.SharedProps")
		ButtonTool99.ForceApplyResources = "SharedProps"
		ButtonTool100.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool100.SharedProps, "ButtonTool100.SharedProps")
		ButtonTool100.ForceApplyResources = "SharedProps"
		PopupMenuTool20.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool98, ButtonTool99, ButtonTool100})
		ButtonTool101.SharedProps.Caption = resources.GetString("resource.Caption33")
		ButtonTool101.SharedProps.Category = resources.GetString("resource.Category33")
		ButtonTool101.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		Appearance23.Image = resources.GetObject("Appearance23.Image")
		resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
		resources.ApplyResources(Appearance23, "Appearance23")
		Appearance23.ForceApplyResources = "FontData|"
		ButtonTool102.SharedProps.AppearancesSmall.Appearance = Appearance23
		ButtonTool102.SharedProps.Caption = resources.GetString("resource.Caption34")
		ButtonTool102.SharedProps.Category = resources.GetString("resource.Category34")
		ButtonTool103.SharedProps.Caption = resources.GetString("resource.Caption35")
		ButtonTool103.SharedProps.Category = resources.GetString("resource.Category35")
		ButtonTool103.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool103.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF4
		Appearance24.Image = resources.GetObject("Appearance24.Image")
		resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
		resources.ApplyResources(Appearance24, "Appearance24")
		Appearance24.ForceApplyResources = "FontData|"
		ButtonTool104.SharedProps.AppearancesSmall.Appearance = Appearance24
		ButtonTool104.SharedProps.Caption = resources.GetString("resource.Caption36")
		ButtonTool104.SharedProps.Category = resources.GetString("resource.Category36")
		Appearance25.Image = resources.GetObject("Appearance25.Image")
		resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
		resources.ApplyResources(Appearance25, "Appearance25")
		Appearance25.ForceApplyResources = "FontData|"
		ButtonTool105.SharedProps.AppearancesSmall.Appearance = Appearance25
		ButtonTool105.SharedProps.Caption = resources.GetString("resource.Caption37")
		ButtonTool105.SharedProps.Category = resources.GetString("resource.Category37")
		Appearance26.Image = resources.GetObject("Appearance26.Image")
		resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
		resources.ApplyResources(Appearance26, "Appearance26")
		Appearance26.ForceApplyResources = "FontData|"
		ButtonTool106.SharedProps.AppearancesSmall.Appearance = Appearance26
		ButtonTool106.SharedProps.Caption = resources.GetString("resource.Caption38")
		ButtonTool106.SharedProps.Category = resources.GetString("resource.Category38")
		Appearance27.Image = resources.GetObject("Appearance27.Image")
		resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
		resources.ApplyResources(Appearance27, "Appearance27")
		Appearance27.ForceApplyResources = "FontData|"
		ButtonTool107.SharedProps.AppearancesSmall.Appearance = Appearance27
		ButtonTool107.SharedProps.Caption = resources.GetString("resource.Caption39")
		ButtonTool107.SharedProps.Category = resources.GetString("resource.Category39")
		ButtonTool107.SharedProps.Enabled = False
		ButtonTool107.SharedProps.Visible = False
		ButtonTool108.SharedProps.Caption = resources.GetString("resource.Caption40")
		ButtonTool108.SharedProps.Category = resources.GetString("resource.Category40")
		ButtonTool108.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool108.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlU
		StateButtonTool12.Checked = True
		StateButtonTool12.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
		StateButtonTool12.SharedProps.Caption = resources.GetString("resource.Caption41")
		StateButtonTool12.SharedProps.Category = resources.GetString("resource.Category41")
		StateButtonTool12.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		StateButtonTool12.SharedProps.Visible = False
		Appearance28.Image = resources.GetObject("Appearance28.Image")
		resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
		resources.ApplyResources(Appearance28, "Appearance28")
		Appearance28.ForceApplyResources = "FontData|"
		ButtonTool109.SharedProps.AppearancesSmall.Appearance = Appearance28
		ButtonTool109.SharedProps.Caption = resources.GetString("resource.Caption42")
		ButtonTool109.SharedProps.Category = resources.GetString("resource.Category42")
		ButtonTool110.SharedProps.Caption = resources.GetString("resource.Caption43")
		ButtonTool110.SharedProps.Category = resources.GetString("resource.Category43")
		ButtonTool110.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool110.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F4
		Appearance29.Image = resources.GetObject("Appearance29.Image")
		resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
		resources.ApplyResources(Appearance29, "Appearance29")
		Appearance29.ForceApplyResources = "FontData|"
		ButtonTool111.SharedProps.AppearancesSmall.Appearance = Appearance29
		ButtonTool111.SharedProps.Caption = resources.GetString("resource.Caption44")
		ButtonTool111.SharedProps.Category = resources.GetString("resource.Category44")
		Appearance30.Image = resources.GetObject("Appearance30.Image")
		resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
		resources.ApplyResources(Appearance30, "Appearance30")
		Appearance30.ForceApplyResources = "FontData|"
		ButtonTool112.SharedProps.AppearancesSmall.Appearance = Appearance30
		ButtonTool112.SharedProps.Caption = resources.GetString("resource.Caption45")
		ButtonTool112.SharedProps.Category = resources.GetString("resource.Category45")
		Appearance31.Image = resources.GetObject("Appearance31.Image")
		resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
		resources.ApplyResources(Appearance31, "Appearance31")
		Appearance31.ForceApplyResources = "FontData|"
		ButtonTool113.SharedProps.AppearancesSmall.Appearance = Appearance31
		ButtonTool113.SharedProps.Caption = resources.GetString("resource.Caption46")
		ButtonTool113.SharedProps.Category = resources.GetString("resource.Category46")
		Appearance32.Image = resources.GetObject("Appearance32.Image")
		resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
		resources.ApplyResources(Appearance32, "Appearance32")
		Appearance32.ForceApplyResources = "FontData|"
		ButtonTool114.SharedProps.AppearancesSmall.Appearance = Appearance32
		ButtonTool114.SharedProps.Caption = resources.GetString("resource.Caption47")
		ButtonTool114.SharedProps.Category = resources.GetString("resource.Category47")
		PopupMenuTool21.SharedProps.Caption = resources.GetString("resource.Caption48")
		PopupMenuTool21.SharedProps.Category = resources.GetString("resource.Category48")
		ButtonTool115.InstanceProps.IsFirstInGroup = True
		PopupMenuTool21.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool115, ButtonTool116, ButtonTool117, ButtonTool118})
		ButtonTool119.SharedProps.Caption = resources.GetString("resource.Caption49")
		ButtonTool119.SharedProps.Category = resources.GetString("resource.Category49")
		ButtonTool119.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		Appearance33.Image = resources.GetObject("Appearance33.Image")
		resources.ApplyResources(Appearance33.FontData, "Appearance33.FontData")
		resources.ApplyResources(Appearance33, "Appearance33")
		Appearance33.ForceApplyResources = "FontData|"
		ButtonTool120.SharedProps.AppearancesSmall.Appearance = Appearance33
		ButtonTool120.SharedProps.Caption = resources.GetString("resource.Caption50")
		ButtonTool120.SharedProps.Shortcut = System.Windows.Forms.Shortcut.Del
		StateButtonTool13.Checked = True
		StateButtonTool13.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
		StateButtonTool13.SharedProps.Caption = resources.GetString("resource.Caption51")
		StateButtonTool13.SharedProps.Category = resources.GetString("resource.Category50")
		StateButtonTool13.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		Appearance34.Image = resources.GetObject("Appearance34.Image")
		resources.ApplyResources(Appearance34.FontData, "Appearance34.FontData")
		resources.ApplyResources(Appearance34, "Appearance34")
		Appearance34.ForceApplyResources = "FontData|"
		StateButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance34
		StateButtonTool14.SharedProps.Caption = resources.GetString("resource.Caption52")
		StateButtonTool14.SharedProps.Category = resources.GetString("resource.Category51")
		Appearance35.Image = resources.GetObject("Appearance35.Image")
		resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
		resources.ApplyResources(Appearance35, "Appearance35")
		Appearance35.ForceApplyResources = "FontData|"
		StateButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance35
		StateButtonTool15.SharedProps.Caption = resources.GetString("resource.Caption53")
		StateButtonTool15.SharedProps.Category = resources.GetString("resource.Category52")
		StateButtonTool15.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
		Appearance36.Image = resources.GetObject("Appearance36.Image")
		resources.ApplyResources(Appearance36.FontData, "Appearance36.FontData")
		resources.ApplyResources(Appearance36, "Appearance36")
		Appearance36.ForceApplyResources = "FontData|"
		StateButtonTool16.SharedProps.AppearancesSmall.Appearance = Appearance36
		StateButtonTool16.SharedProps.Caption = resources.GetString("resource.Caption54")
		StateButtonTool16.SharedProps.Category = resources.GetString("resource.Category53")
		ButtonTool121.SharedProps.Caption = resources.GetString("resource.Caption55")
		ButtonTool121.SharedProps.Category = resources.GetString("resource.Category54")
		ButtonTool121.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool122.SharedProps.Caption = resources.GetString("resource.Caption56")
		ButtonTool122.SharedProps.Category = resources.GetString("resource.Category55")
		ButtonTool122.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool123.SharedProps.Caption = resources.GetString("resource.Caption57")
		ButtonTool123.SharedProps.Category = resources.GetString("resource.Category56")
		ButtonTool123.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool124.SharedProps.Caption = resources.GetString("resource.Caption58")
		ButtonTool124.SharedProps.Category = resources.GetString("resource.Category57")
		ButtonTool124.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		PopupMenuTool22.SharedProps.Caption = resources.GetString("resource.Caption59")
		PopupMenuTool22.SharedProps.Category = resources.GetString("resource.Category58")
		PopupMenuTool22.SharedProps.ShowInCustomizer = False
		resources.ApplyResources(ButtonTool125.SharedProps, "ButtonTool125.SharedProps")
		ButtonTool125.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool126.SharedProps, "ButtonTool126.SharedProps")
		ButtonTool126.ForceApplyResources = "SharedProps"
		PopupMenuTool22.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool125, ButtonTool126})
		PopupMenuTool23.SharedProps.Caption = resources.GetString("resource.Caption60")
		PopupMenuTool23.SharedProps.Category = resources.GetString("resource.Category59")
		PopupMenuTool23.SharedProps.ShowInCustomizer = False
		resources.ApplyResources(ButtonTool127.SharedProps, "ButtonTool127.SharedProps")
		ButtonTool127.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool128.SharedProps, "ButtonTool128.SharedProps")
		ButtonTool128.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool129.SharedProps, "ButtonTool129.SharedProps")
		ButtonTool129.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool130.SharedProps, "ButtonTool130.SharedProps")
		ButtonTool130.ForceApplyResources = "SharedProps"
		PopupMenuTool23.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool127, ButtonTool128, ButtonTool129, ButtonTool130})
		ButtonTool131.SharedProps.Caption = resources.GetString("resource.Caption61")
		ButtonTool131.SharedProps.Category = resources.GetString("resource.Category60")
		ButtonTool131.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool132.SharedProps.Caption = resources.GetString("resource.Caption62")
		ButtonTool132.SharedProps.Category = resources.GetString("resource.Category61")
		ButtonTool132.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool133.SharedProps.Caption = resources.GetString("resource.Caption63")
		ButtonTool133.SharedProps.Category = resources.GetString("resource.Category62")
		ButtonTool133.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool134.SharedProps.Caption = resources.GetString("resource.Caption64")
		ButtonTool134.SharedProps.Category = resources.GetString("resource.Category63")
		ButtonTool134.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool135.SharedProps.Caption = resources.GetString("resource.Caption65")
		ButtonTool135.SharedProps.Category = resources.GetString("resource.Category64")
		ButtonTool135.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool136.SharedProps.Caption = resources.GetString("resource.Caption66")
		ButtonTool136.SharedProps.Category = resources.GetString("resource.Category65")
		ButtonTool136.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		PopupMenuTool24.SharedProps.Caption = resources.GetString("resource.Caption67")
		PopupMenuTool24.SharedProps.Category = resources.GetString("resource.Category66")
		PopupMenuTool24.SharedProps.ShowInCustomizer = False
		resources.ApplyResources(ButtonTool137.SharedProps, "ButtonTool137.SharedProps")
		ButtonTool137.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool138.SharedProps, "ButtonTool138.SharedProps")
		ButtonTool138.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool25.SharedProps, "PopupMenuTool25.SharedProps")
		PopupMenuTool25.ForceApplyResources = "SharedProps"
		PopupMenuTool24.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool137, ButtonTool138, PopupMenuTool25})
		PopupMenuTool26.SharedProps.Caption = resources.GetString("resource.Caption68")
		PopupMenuTool26.SharedProps.Category = resources.GetString("resource.Category67")
		PopupMenuTool26.SharedProps.ShowInCustomizer = False
		resources.ApplyResources(ButtonTool139.SharedProps, "ButtonTool139.SharedProps")
		ButtonTool139.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool140.SharedProps, "ButtonTool140.SharedProps")
		ButtonTool140.ForceApplyResources = "SharedProps"
		resources.ApplyResources(PopupMenuTool27.SharedProps, "PopupMenuTool27.SharedProps")
		PopupMenuTool27.ForceApplyResources = "SharedProps"
		PopupMenuTool26.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool139, ButtonTool140, PopupMenuTool27})
		ButtonTool141.SharedProps.Caption = resources.GetString("resource.Caption69")
		ButtonTool141.SharedProps.Category = resources.GetString("resource.Category68")
		ButtonTool141.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		PopupMenuTool28.SharedProps.Caption = resources.GetString("resource.Caption70")
		PopupMenuTool28.SharedProps.ShowInCustomizer = False
		resources.ApplyResources(ButtonTool142.SharedProps, "ButtonTool142.SharedProps")
		ButtonTool142.ForceApplyResources = "SharedProps"
		PopupMenuTool28.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool142, ButtonTool143, ButtonTool144, ButtonTool145})
		Appearance37.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.Folder_New_16
		resources.ApplyResources(Appearance37.FontData, "Appearance37.FontData")
		resources.ApplyResources(Appearance37, "Appearance37")
		Appearance37.ForceApplyResources = "FontData|"
		ButtonTool146.SharedProps.AppearancesSmall.Appearance = Appearance37
		ButtonTool146.SharedProps.Caption = resources.GetString("resource.Caption71")
		ButtonTool146.SharedProps.Category = resources.GetString("resource.Category69")
		Appearance38.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.Cut_16
		resources.ApplyResources(Appearance38.FontData, "Appearance38.FontData")
		resources.ApplyResources(Appearance38, "Appearance38")
		Appearance38.ForceApplyResources = "FontData|"
		ButtonTool147.SharedProps.AppearancesSmall.Appearance = Appearance38
		ButtonTool147.SharedProps.Caption = resources.GetString("resource.Caption72")
		ButtonTool147.SharedProps.Category = resources.GetString("resource.Category70")
		ButtonTool147.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlX
		Appearance39.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.Copy_16
		resources.ApplyResources(Appearance39.FontData, "Appearance39.FontData")
		resources.ApplyResources(Appearance39, "Appearance39")
		Appearance39.ForceApplyResources = "FontData|"
		ButtonTool148.SharedProps.AppearancesSmall.Appearance = Appearance39
		ButtonTool148.SharedProps.Caption = resources.GetString("resource.Caption73")
		ButtonTool148.SharedProps.Category = resources.GetString("resource.Category71")
		ButtonTool148.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlC
		Appearance40.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.Paste_16
		resources.ApplyResources(Appearance40.FontData, "Appearance40.FontData")
		resources.ApplyResources(Appearance40, "Appearance40")
		Appearance40.ForceApplyResources = "FontData|"
		ButtonTool149.SharedProps.AppearancesSmall.Appearance = Appearance40
		ButtonTool149.SharedProps.Caption = resources.GetString("resource.Caption74")
		ButtonTool149.SharedProps.Category = resources.GetString("resource.Category72")
		ButtonTool149.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlV
		ButtonTool150.SharedProps.Caption = resources.GetString("resource.Caption75")
		ButtonTool150.SharedProps.Category = resources.GetString("resource.Category73")
		ButtonTool150.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool151.SharedProps.Caption = resources.GetString("resource.Caption76")
		ButtonTool151.SharedProps.Category = resources.GetString("resource.Category74")
		ButtonTool151.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		Appearance41.Image = resources.GetObject("Appearance41.Image")
		resources.ApplyResources(Appearance41.FontData, "Appearance41.FontData")
		resources.ApplyResources(Appearance41, "Appearance41")
		Appearance41.ForceApplyResources = "FontData|"
		ButtonTool152.SharedProps.AppearancesSmall.Appearance = Appearance41
		ButtonTool152.SharedProps.Caption = resources.GetString("resource.Caption77")
		ButtonTool152.SharedProps.Category = resources.GetString("resource.Category75")
		PopupMenuTool29.SharedProps.Caption = resources.GetString("resource.Caption78")
		PopupMenuTool29.SharedProps.Category = resources.GetString("resource.Category76")
		PopupMenuTool29.SharedProps.ShowInCustomizer = False
		ButtonTool155.InstanceProps.IsFirstInGroup = True
		ButtonTool158.InstanceProps.IsFirstInGroup = True
		ButtonTool270.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool159.SharedProps, "ButtonTool159.SharedProps")
		ButtonTool159.ForceApplyResources = "SharedProps"
		ButtonTool162.InstanceProps.IsFirstInGroup = True
		ButtonTool164.InstanceProps.IsFirstInGroup = True
		ButtonTool165.InstanceProps.IsFirstInGroup = True
		PopupMenuTool29.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool153, ButtonTool154, ButtonTool155, ButtonTool156, ButtonTool157, ButtonTool158, ButtonTool270, ButtonTool159, ButtonTool161, ButtonTool162, ButtonTool163, ButtonTool164, ButtonTool165, ButtonTool166, ButtonTool167, ButtonTool168})
		PopupMenuTool30.SharedProps.Caption = resources.GetString("resource.Caption79")
		PopupMenuTool30.SharedProps.Category = resources.GetString("resource.Category77")
		PopupMenuTool30.SharedProps.ShowInCustomizer = False
		ButtonTool171.InstanceProps.IsFirstInGroup = True
		ButtonTool174.InstanceProps.IsFirstInGroup = True
		ButtonTool175.InstanceProps.IsFirstInGroup = True
		resources.ApplyResources(ButtonTool265.SharedProps, "ButtonTool265.SharedProps")
		ButtonTool265.ForceApplyResources = "SharedProps"
		StateButtonTool17.InstanceProps.IsFirstInGroup = True
		ButtonTool180.InstanceProps.IsFirstInGroup = True
		PopupMenuTool30.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool169, ButtonTool170, ButtonTool171, ButtonTool172, ButtonTool173, ButtonTool174, ButtonTool175, ButtonTool271, ButtonTool265, ButtonTool176, ButtonTool177, StateButtonTool17, ButtonTool180, ButtonTool181, ButtonTool182, ButtonTool183, ButtonTool184})
		PopupMenuTool31.SharedProps.Caption = resources.GetString("resource.Caption80")
		PopupMenuTool31.SharedProps.Category = resources.GetString("resource.Category78")
		PopupMenuTool31.SharedProps.ShowInCustomizer = False
		ButtonTool188.InstanceProps.IsFirstInGroup = True
		ButtonTool189.InstanceProps.IsFirstInGroup = True
		ButtonTool193.InstanceProps.IsFirstInGroup = True
		PopupMenuTool31.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool185, ButtonTool186, ButtonTool187, ButtonTool188, ButtonTool189, ButtonTool190, ButtonTool191, ButtonTool192, ButtonTool193, ButtonTool194, ButtonTool195, ButtonTool196})
		PopupMenuTool32.SharedProps.Caption = resources.GetString("resource.Caption81")
		PopupMenuTool32.SharedProps.Category = resources.GetString("resource.Category79")
		PopupMenuTool32.SharedProps.ShowInCustomizer = False
		ButtonTool198.InstanceProps.IsFirstInGroup = True
		StateButtonTool18.InstanceProps.IsFirstInGroup = True
		ButtonTool200.InstanceProps.IsFirstInGroup = True
		ButtonTool201.InstanceProps.IsFirstInGroup = True
		ButtonTool203.InstanceProps.IsFirstInGroup = True
		PopupMenuTool32.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool272, ButtonTool273, ButtonTool197, ButtonTool198, ButtonTool199, StateButtonTool18, ButtonTool200, ButtonTool201, ButtonTool202, ButtonTool203})
		ButtonTool204.SharedProps.Caption = resources.GetString("resource.Caption82")
		ButtonTool204.SharedProps.Category = resources.GetString("resource.Category80")
		ButtonTool204.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		PopupMenuTool33.SharedProps.Caption = resources.GetString("resource.Caption83")
		PopupMenuTool33.SharedProps.Category = resources.GetString("resource.Category81")
		PopupMenuTool33.SharedProps.ShowInCustomizer = False
		ButtonTool207.InstanceProps.IsFirstInGroup = True
		StateButtonTool19.InstanceProps.IsFirstInGroup = True
		ButtonTool208.InstanceProps.IsFirstInGroup = True
		PopupMenuTool33.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool205, ButtonTool206, ButtonTool207, StateButtonTool19, ButtonTool208})
		PopupMenuTool34.SharedProps.Caption = resources.GetString("resource.Caption84")
		PopupMenuTool34.SharedProps.Category = resources.GetString("resource.Category82")
		PopupMenuTool34.SharedProps.ShowInCustomizer = False
		ButtonTool213.InstanceProps.IsFirstInGroup = True
		PopupMenuTool34.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool209, ButtonTool210, ButtonTool211, ButtonTool212, ButtonTool213})
		PopupMenuTool35.SharedProps.Caption = resources.GetString("resource.Caption85")
		PopupMenuTool35.SharedProps.Category = resources.GetString("resource.Category83")
		PopupMenuTool35.SharedProps.ShowInCustomizer = False
		StateButtonTool20.InstanceProps.IsFirstInGroup = True
		ButtonTool216.InstanceProps.IsFirstInGroup = True
		ButtonTool221.InstanceProps.IsFirstInGroup = True
		PopupMenuTool35.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool214, ButtonTool215, StateButtonTool20, StateButtonTool21, ButtonTool216, ButtonTool217, ButtonTool218, ButtonTool219, ButtonTool220, ButtonTool221})
		PopupMenuTool36.SharedProps.Caption = resources.GetString("resource.Caption86")
		PopupMenuTool36.SharedProps.Category = resources.GetString("resource.Category84")
		PopupMenuTool36.SharedProps.ShowInCustomizer = False
		ButtonTool224.InstanceProps.IsFirstInGroup = True
		ButtonTool226.InstanceProps.IsFirstInGroup = True
		ButtonTool227.InstanceProps.IsFirstInGroup = True
		PopupMenuTool36.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool222, ButtonTool223, ButtonTool224, ButtonTool225, ButtonTool226, ButtonTool227, ButtonTool228, ButtonTool229, ButtonTool230})
		ButtonTool231.SharedProps.Caption = resources.GetString("resource.Caption87")
		ButtonTool231.SharedProps.Category = resources.GetString("resource.Category85")
		ButtonTool231.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool232.SharedProps.Caption = resources.GetString("resource.Caption88")
		ButtonTool232.SharedProps.Category = resources.GetString("resource.Category86")
		ButtonTool232.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		Appearance42.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.zoom_on_rectangle
		resources.ApplyResources(Appearance42.FontData, "Appearance42.FontData")
		resources.ApplyResources(Appearance42, "Appearance42")
		Appearance42.ForceApplyResources = "FontData|"
		StateButtonTool22.SharedProps.AppearancesSmall.Appearance = Appearance42
		StateButtonTool22.SharedProps.Caption = resources.GetString("resource.Caption89")
		StateButtonTool22.SharedProps.Category = resources.GetString("resource.Category87")
		PopupMenuTool37.SharedProps.Caption = resources.GetString("resource.Caption90")
		PopupMenuTool37.SharedProps.Category = resources.GetString("resource.Category88")
		PopupMenuTool37.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		resources.ApplyResources(ButtonTool233.SharedProps, "ButtonTool233.SharedProps")
		ButtonTool233.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool234.SharedProps, "ButtonTool234.SharedProps")
		ButtonTool234.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool235.SharedProps, "ButtonTool235.SharedProps")
		ButtonTool235.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool236.SharedProps, "ButtonTool236.SharedProps")
		ButtonTool236.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool237.SharedProps, "ButtonTool237.SharedProps")
		ButtonTool237.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool238.SharedProps, "ButtonTool238.SharedProps")
		ButtonTool238.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool239.SharedProps, "ButtonTool239.SharedProps")
		ButtonTool239.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool240.SharedProps, "ButtonTool240.SharedProps")
		ButtonTool240.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool241.SharedProps, "ButtonTool241.SharedProps")
		ButtonTool241.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool242.SharedProps, "ButtonTool242.SharedProps")
		ButtonTool242.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool243.SharedProps, "ButtonTool243.SharedProps")
		ButtonTool243.ForceApplyResources = "SharedProps"
		resources.ApplyResources(ButtonTool244.SharedProps, "ButtonTool244.SharedProps")
		ButtonTool244.ForceApplyResources = "SharedProps"
		PopupMenuTool37.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool233, ButtonTool234, ButtonTool235, ButtonTool236, ButtonTool237, ButtonTool238, ButtonTool239, ButtonTool240, ButtonTool241, ButtonTool242, ButtonTool243, ButtonTool244})
		ButtonTool245.SharedProps.Caption = resources.GetString("resource.Caption91")
		ButtonTool245.SharedProps.Category = resources.GetString("resource.Category89")
		ButtonTool245.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool246.SharedProps.Caption = resources.GetString("resource.Caption92")
		ButtonTool246.SharedProps.Category = resources.GetString("resource.Category90")
		ButtonTool246.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool247.SharedProps.Caption = resources.GetString("resource.Caption93")
		ButtonTool247.SharedProps.Category = resources.GetString("resource.Category91")
		ButtonTool247.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool248.SharedProps.Caption = resources.GetString("resource.Caption94")
		ButtonTool248.SharedProps.Category = resources.GetString("resource.Category92")
		ButtonTool248.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool249.SharedProps.Caption = resources.GetString("resource.Caption95")
		ButtonTool249.SharedProps.Category = resources.GetString("resource.Category93")
		ButtonTool249.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool250.SharedProps.Caption = resources.GetString("resource.Caption96")
		ButtonTool250.SharedProps.Category = resources.GetString("resource.Category94")
		ButtonTool250.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool251.SharedProps.Caption = resources.GetString("resource.Caption97")
		ButtonTool251.SharedProps.Category = resources.GetString("resource.Category95")
		ButtonTool251.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool252.SharedProps.Caption = resources.GetString("resource.Caption98")
		ButtonTool252.SharedProps.Category = resources.GetString("resource.Category96")
		ButtonTool252.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool253.SharedProps.Caption = resources.GetString("resource.Caption99")
		ButtonTool253.SharedProps.Category = resources.GetString("resource.Category97")
		ButtonTool253.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool254.SharedProps.Caption = resources.GetString("resource.Caption100")
		ButtonTool254.SharedProps.Category = resources.GetString("resource.Category98")
		ButtonTool254.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool255.SharedProps.Caption = resources.GetString("resource.Caption101")
		ButtonTool255.SharedProps.Category = resources.GetString("resource.Category99")
		ButtonTool255.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool256.SharedProps.Caption = resources.GetString("resource.Caption102")
		ButtonTool256.SharedProps.Category = resources.GetString("resource.Category100")
		ButtonTool256.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
		ButtonTool257.SharedProps.Caption = resources.GetString("resource.Caption103")
		ButtonTool257.SharedProps.Category = resources.GetString("resource.Category101")
		ButtonTool258.SharedProps.Caption = resources.GetString("resource.Caption104")
		ButtonTool258.SharedProps.Category = resources.GetString("resource.Category102")
		Appearance43.Image = resources.GetObject("Appearance43.Image")
		resources.ApplyResources(Appearance43.FontData, "Appearance43.FontData")
		resources.ApplyResources(Appearance43, "Appearance43")
		Appearance43.ForceApplyResources = "FontData|"
		StateButtonTool23.SharedProps.AppearancesSmall.Appearance = Appearance43
		StateButtonTool23.SharedProps.Caption = resources.GetString("resource.Caption105")
		StateButtonTool23.SharedProps.Category = resources.GetString("resource.Category103")
		Appearance54.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.ClsResult_FinalResult_16_256
		resources.ApplyResources(Appearance54.FontData, "Appearance54.FontData")
		resources.ApplyResources(Appearance54, "Appearance54")
		Appearance54.ForceApplyResources = "FontData|"
		ButtonTool259.SharedProps.AppearancesSmall.Appearance = Appearance54
		resources.ApplyResources(ButtonTool259.SharedProps, "ButtonTool259.SharedProps")
		ButtonTool259.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftC
		ButtonTool259.ForceApplyResources = "SharedProps"
		StateButtonTool24.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
		Appearance55.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.Sticky_Note_Show
		resources.ApplyResources(Appearance55.FontData, "Appearance55.FontData")
		resources.ApplyResources(Appearance55, "Appearance55")
		Appearance55.ForceApplyResources = "FontData|"
		StateButtonTool24.SharedProps.AppearancesSmall.Appearance = Appearance55
		resources.ApplyResources(StateButtonTool24.SharedProps, "StateButtonTool24.SharedProps")
		StateButtonTool24.ForceApplyResources = "SharedProps"
		Appearance56.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.Sticky_Note_Add
		resources.ApplyResources(Appearance56.FontData, "Appearance56.FontData")
		resources.ApplyResources(Appearance56, "Appearance56")
		Appearance56.ForceApplyResources = "FontData|"
		StateButtonTool25.SharedProps.AppearancesSmall.Appearance = Appearance56
		resources.ApplyResources(StateButtonTool25.SharedProps, "StateButtonTool25.SharedProps")
		StateButtonTool25.ForceApplyResources = "SharedProps"
		Appearance57.Image = Global.Galtarix.AC7.Validation.Module.My.Resources.Resources.ZoomFitWidth
		resources.ApplyResources(Appearance57.FontData, "Appearance57.FontData")
		resources.ApplyResources(Appearance57, "Appearance57")
		Appearance57.ForceApplyResources = "FontData|"
		ButtonTool179.SharedProps.AppearancesSmall.Appearance = Appearance57
		resources.ApplyResources(ButtonTool179.SharedProps, "ButtonTool179.SharedProps")
		ButtonTool179.ForceApplyResources = "SharedProps"
		Appearance58.Image = resources.GetObject("Appearance58.Image")
		resources.ApplyResources(Appearance58.FontData, "Appearance58.FontData")
		resources.ApplyResources(Appearance58, "Appearance58")
		Appearance58.ForceApplyResources = "FontData|"
		ButtonTool268.SharedProps.AppearancesLarge.Appearance = Appearance58
		Appearance59.Image = resources.GetObject("Appearance59.Image")
		resources.ApplyResources(Appearance59.FontData, "Appearance59.FontData")
		resources.ApplyResources(Appearance59, "Appearance59")
		Appearance59.ForceApplyResources = "FontData|"
		ButtonTool268.SharedProps.AppearancesSmall.Appearance = Appearance59
		resources.ApplyResources(ButtonTool268.SharedProps, "ButtonTool268.SharedProps")
		ButtonTool268.ForceApplyResources = "SharedProps"
		Me.utmVal.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool10, ButtonTool34, PopupMenuTool11, PopupMenuTool12, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, PopupMenuTool13, PopupMenuTool14, PopupMenuTool15, ButtonTool67, ButtonTool68, ButtonTool69, ButtonTool70, ButtonTool71, ButtonTool72, ButtonTool73, ButtonTool74, ButtonTool75, ButtonTool76, ButtonTool77, ButtonTool78, ButtonTool79, ButtonTool80, PopupMenuTool19, ButtonTool95, ButtonTool96, ButtonTool97, PopupMenuTool20, ButtonTool101, ButtonTool102, ButtonTool103, ButtonTool104, ButtonTool105, ButtonTool106, ButtonTool107, ButtonTool108, StateButtonTool12, ButtonTool109, ButtonTool110, ButtonTool111, ButtonTool112, ButtonTool113, ButtonTool114, PopupMenuTool21, ButtonTool119, ButtonTool120, StateButtonTool13, StateButtonTool14, StateButtonTool15, StateButtonTool16, ButtonTool121, ButtonTool122, ButtonTool123, ButtonTool124, PopupMenuTool22, PopupMenuTool23, ButtonTool131, ButtonTool132, ButtonTool133, ButtonTool134, ButtonTool135, ButtonTool136, PopupMenuTool24, PopupMenuTool26, ButtonTool141, PopupMenuTool28, ButtonTool146, ButtonTool147, ButtonTool148, ButtonTool149, ButtonTool150, ButtonTool151, ButtonTool152, PopupMenuTool29, PopupMenuTool30, PopupMenuTool31, PopupMenuTool32, ButtonTool204, PopupMenuTool33, PopupMenuTool34, PopupMenuTool35, PopupMenuTool36, ButtonTool231, ButtonTool232, StateButtonTool22, PopupMenuTool37, ButtonTool245, ButtonTool246, ButtonTool247, ButtonTool248, ButtonTool249, ButtonTool250, ButtonTool251, ButtonTool252, ButtonTool253, ButtonTool254, ButtonTool255, ButtonTool256, ButtonTool257, ButtonTool258, StateButtonTool23, ButtonTool259, StateButtonTool24, StateButtonTool25, ButtonTool179, ButtonTool268})
		'
		'_frmValidation_Toolbars_Dock_Area_Right
		'
		Me._frmValidation_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmValidation_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
		Me._frmValidation_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
		Me._frmValidation_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Right, "_frmValidation_Toolbars_Dock_Area_Right")
		Me._frmValidation_Toolbars_Dock_Area_Right.Name = "_frmValidation_Toolbars_Dock_Area_Right"
		Me._frmValidation_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmVal
		'
		'_frmValidation_Toolbars_Dock_Area_Top
		'
		Me._frmValidation_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmValidation_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
		Me._frmValidation_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
		Me._frmValidation_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Top, "_frmValidation_Toolbars_Dock_Area_Top")
		Me._frmValidation_Toolbars_Dock_Area_Top.Name = "_frmValidation_Toolbars_Dock_Area_Top"
		Me._frmValidation_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmVal
		'
		'_frmValidation_Toolbars_Dock_Area_Bottom
		'
		Me._frmValidation_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
		Me._frmValidation_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
		Me._frmValidation_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
		Me._frmValidation_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Bottom, "_frmValidation_Toolbars_Dock_Area_Bottom")
		Me._frmValidation_Toolbars_Dock_Area_Bottom.Name = "_frmValidation_Toolbars_Dock_Area_Bottom"
		Me._frmValidation_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmVal
		'
		'stbValidation
		'
		resources.ApplyResources(Me.stbValidation, "stbValidation")
		Me.stbValidation.Name = "stbValidation"
		UltraStatusPanel1.Key = "Info"
		UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
		UltraStatusPanel1.Width = 300
		UltraStatusPanel2.Key = "Keyboard"
		UltraStatusPanel2.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.AccentedText
		UltraStatusPanel2.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
		UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
		UltraStatusPanel2.Width = 48
		UltraStatusPanel3.Key = "KeyboardNumLock"
		UltraStatusPanel3.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.AccentedText
		UltraStatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
		UltraStatusPanel3.Width = 48
		UltraStatusPanel4.Key = "KeyboardCaps"
		UltraStatusPanel4.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.AccentedText
		UltraStatusPanel4.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.CapsLock
		UltraStatusPanel4.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
		UltraStatusPanel4.Width = 48
		UltraStatusPanel5.Key = "Folder"
		UltraStatusPanel6.Key = "Document"
		UltraStatusPanel7.Key = "Page"
		UltraStatusPanel7.Width = 150
		UltraStatusPanel8.Key = "Invalid"
		UltraStatusPanel8.Width = 120
		Me.stbValidation.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3, UltraStatusPanel4, UltraStatusPanel5, UltraStatusPanel6, UltraStatusPanel7, UltraStatusPanel8})
		'
		'dockVal
		'
		DockableControlPane1.Control = Me.BatchView1
		DockableControlPane1.FlyoutSize = New System.Drawing.Size(193, -1)
		DockableControlPane1.Key = "Batch"
		DockableControlPane1.OriginalControlBounds = New System.Drawing.Rectangle(172, 36, 180, 184)
		DockableControlPane1.Settings.AllowDockAsTab = Infragistics.Win.DefaultableBoolean.[False]
		DockableControlPane1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
		DockableControlPane1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
		DockableControlPane1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
		DockableControlPane1.Settings.AllowMaximize = Infragistics.Win.DefaultableBoolean.[False]
		DockableControlPane1.Settings.AllowMinimize = Infragistics.Win.DefaultableBoolean.[False]
		DockableControlPane1.Size = New System.Drawing.Size(100, 100)
		resources.ApplyResources(DockableControlPane1, "DockableControlPane1")
		DockAreaPane1.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane1})
		DockAreaPane1.Size = New System.Drawing.Size(193, 359)
		Me.dockVal.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1})
		Me.dockVal.HostControl = Me
		Me.dockVal.ShowToolTips = False
		Appearance1.BackColor = System.Drawing.Color.Transparent
		Appearance1.BorderColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
		resources.ApplyResources(Appearance1, "Appearance1")
		Appearance1.ForceApplyResources = "FontData|"
		Me.dockVal.SplitterBarAppearance = Appearance1
		'
		'_frmValidationUnpinnedTabAreaLeft
		'
		resources.ApplyResources(Me._frmValidationUnpinnedTabAreaLeft, "_frmValidationUnpinnedTabAreaLeft")
		Me._frmValidationUnpinnedTabAreaLeft.Name = "_frmValidationUnpinnedTabAreaLeft"
		Me._frmValidationUnpinnedTabAreaLeft.Owner = Me.dockVal
		'
		'_frmValidationUnpinnedTabAreaRight
		'
		resources.ApplyResources(Me._frmValidationUnpinnedTabAreaRight, "_frmValidationUnpinnedTabAreaRight")
		Me._frmValidationUnpinnedTabAreaRight.Name = "_frmValidationUnpinnedTabAreaRight"
		Me._frmValidationUnpinnedTabAreaRight.Owner = Me.dockVal
		'
		'_frmValidationUnpinnedTabAreaTop
		'
		resources.ApplyResources(Me._frmValidationUnpinnedTabAreaTop, "_frmValidationUnpinnedTabAreaTop")
		Me._frmValidationUnpinnedTabAreaTop.Name = "_frmValidationUnpinnedTabAreaTop"
		Me._frmValidationUnpinnedTabAreaTop.Owner = Me.dockVal
		'
		'_frmValidationUnpinnedTabAreaBottom
		'
		resources.ApplyResources(Me._frmValidationUnpinnedTabAreaBottom, "_frmValidationUnpinnedTabAreaBottom")
		Me._frmValidationUnpinnedTabAreaBottom.Name = "_frmValidationUnpinnedTabAreaBottom"
		Me._frmValidationUnpinnedTabAreaBottom.Owner = Me.dockVal
		'
		'_frmValidationAutoHideControl
		'
		resources.ApplyResources(Me._frmValidationAutoHideControl, "_frmValidationAutoHideControl")
		Me._frmValidationAutoHideControl.Name = "_frmValidationAutoHideControl"
		Me._frmValidationAutoHideControl.Owner = Me.dockVal
		'
		'WindowDockingArea1
		'
		Me.WindowDockingArea1.Controls.Add(Me.DockableWindow1)
		resources.ApplyResources(Me.WindowDockingArea1, "WindowDockingArea1")
		Me.WindowDockingArea1.Name = "WindowDockingArea1"
		Me.WindowDockingArea1.Owner = Me.dockVal
		Me.WindowDockingArea1.TabStop = False
		'
		'DockableWindow1
		'
		Me.DockableWindow1.Controls.Add(Me.BatchView1)
		resources.ApplyResources(Me.DockableWindow1, "DockableWindow1")
		Me.DockableWindow1.Name = "DockableWindow1"
		Me.DockableWindow1.Owner = Me.dockVal
		'
		'frmValidation
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me._frmValidationAutoHideControl)
		Me.Controls.Add(Me.Form1_Fill_Panel)
		Me.Controls.Add(Me.WindowDockingArea1)
		Me.Controls.Add(Me._frmValidationUnpinnedTabAreaTop)
		Me.Controls.Add(Me._frmValidationUnpinnedTabAreaBottom)
		Me.Controls.Add(Me._frmValidationUnpinnedTabAreaLeft)
		Me.Controls.Add(Me._frmValidationUnpinnedTabAreaRight)
		Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Left)
		Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Right)
		Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Top)
		Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Bottom)
		Me.Controls.Add(Me.stbValidation)
		Me.KeyPreview = True
		Me.Name = "frmValidation"
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Form1_Fill_Panel.ResumeLayout(False)
		Me.ctlValidation1_Panel.ResumeLayout(False)
		CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ctlViewer1_Panel.ResumeLayout(False)
		CType(Me.utmVal, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dockVal, System.ComponentModel.ISupportInitialize).EndInit()
		Me.WindowDockingArea1.ResumeLayout(False)
		Me.DockableWindow1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
