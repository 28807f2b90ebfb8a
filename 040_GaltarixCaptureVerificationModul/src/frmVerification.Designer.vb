Imports System.ComponentModel
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar

Partial Public Class frmVerification
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerification))
    Dim OptionSet5 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ValidationMode")
    Dim UltraToolbar16 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Document")
    Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
    Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
    Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
    Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
    Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu")
    Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
    Dim PopupMenuTool19 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
    Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
    Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
    Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
    Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
    Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
    Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
    Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
    Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("View")
    Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
    Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
    Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
    Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
    Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
    Dim UltraToolbar8 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Batch")
    Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
    Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
    Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
    Dim UltraToolbar9 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Page")
    Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
    Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
    Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
    Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
    Dim UltraToolbar11 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Field")
    Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
    Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
    Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
    Dim UltraToolbar12 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Folder")
    Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
    Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
    Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
    Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
    Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
    Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
    Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
    Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
    Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
    Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
    Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
    Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
    Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
    Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
    Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
    Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
    Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
    Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
    Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
    Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
    Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
    Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
    Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
    Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
    Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
    Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
    Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
    Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
    Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
    Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
    Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
    Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
    Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
    Dim PopupMenuTool15 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
    Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
    Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
    Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
    Dim PopupMenuTool16 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
    Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
    Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
    Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
    Dim StateButtonTool10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image", "")
    Dim StateButtonTool12 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
    Dim PopupMenuTool17 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
    Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
    Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
    Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
    Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
    Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
    Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
    Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
    Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
    Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
    Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool80 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
    Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool97 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
    Dim PopupMenuTool20 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
    Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
    Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
    Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
    Dim ButtonTool101 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
    Dim ButtonTool102 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
    Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool103 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
    Dim ButtonTool106 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
    Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool108 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
    Dim StateButtonTool11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image", "")
    Dim ButtonTool111 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
    Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool112 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
    Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool113 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
    Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool114 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
    Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim PopupMenuTool21 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
    Dim ButtonTool115 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
    Dim ButtonTool116 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
    Dim ButtonTool117 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
    Dim ButtonTool118 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
    Dim StateButtonTool13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
    Dim ButtonTool121 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
    Dim PopupMenuTool23 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
    Dim ButtonTool127 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerLeft")
    Dim ButtonTool128 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerRight")
    Dim ButtonTool129 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerTop")
    Dim ButtonTool130 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerBottom")
    Dim ButtonTool133 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerLeft")
    Dim ButtonTool134 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerRight")
    Dim ButtonTool135 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerTop")
    Dim ButtonTool136 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerBottom")
    Dim PopupMenuTool24 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
    Dim ButtonTool137 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
    Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
    Dim PopupMenuTool25 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
    Dim ButtonTool141 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
    Dim PopupMenuTool28 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("EditBatchContext")
    Dim ButtonTool144 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
    Dim ButtonTool145 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
    Dim PopupMenuTool33 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Context")
    Dim ButtonTool146 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
    Dim ButtonTool147 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
    Dim ButtonTool148 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
    Dim PopupMenuTool34 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder_Context")
    Dim ButtonTool151 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
    Dim ButtonTool152 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
    Dim ButtonTool153 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
    Dim ButtonTool154 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
    Dim PopupMenuTool35 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Context")
    Dim ButtonTool163 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
    Dim ButtonTool164 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
    Dim ButtonTool169 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
    Dim ButtonTool170 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
    Dim ButtonTool171 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
    Dim ButtonTool172 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
    Dim ButtonTool173 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
    Dim PopupMenuTool36 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page_Context")
    Dim ButtonTool178 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
    Dim ButtonTool179 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
    Dim ButtonTool180 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
    Dim ButtonTool181 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
    Dim ButtonTool182 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
    Dim ButtonTool183 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
    Dim ButtonTool184 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
    Dim StateButtonTool22 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
    Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim PopupMenuTool37 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
    Dim ButtonTool233 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
    Dim ButtonTool234 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
    Dim ButtonTool235 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
    Dim ButtonTool236 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
    Dim ButtonTool237 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopLeft")
    Dim ButtonTool238 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopRight")
    Dim ButtonTool239 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomLeft")
    Dim ButtonTool240 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomRight")
    Dim ButtonTool241 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopLeft")
    Dim ButtonTool242 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopRight")
    Dim ButtonTool243 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomLeft")
    Dim ButtonTool244 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomRight")
    Dim ButtonTool245 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
    Dim ButtonTool246 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
    Dim ButtonTool247 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
    Dim ButtonTool248 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
    Dim ButtonTool249 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopLeft")
    Dim ButtonTool250 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopRight")
    Dim ButtonTool251 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomLeft")
    Dim ButtonTool252 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomRight")
    Dim ButtonTool253 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopLeft")
    Dim ButtonTool254 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopRight")
    Dim ButtonTool255 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomLeft")
    Dim ButtonTool256 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomRight")
    Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
    Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim PopupMenuTool18 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
    Dim ButtonTool96 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
    Dim ButtonTool107 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
    Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
    Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
    Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
    Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
    Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel7 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel8 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft, New System.Guid("19305325-231c-4e1e-9f0f-5afde825029c"))
    Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("93eac947-a3d6-424d-ac90-9a8cb4f084ec"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("19305325-231c-4e1e-9f0f-5afde825029c"), -1)
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Me.BatchView1 = New Galtarix.Validation.BatchView()
    Me.Form1_Fill_Panel = New System.Windows.Forms.Panel()
    Me.CtlVerification1_Panel = New System.Windows.Forms.Panel()
    Me.CtlVerification1 = New Galtarix.Verification.ctlVerification()
    Me.picBackground = New System.Windows.Forms.PictureBox()
    Me._frmValidation_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me.Toolbars = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
    Me._frmValidation_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me._frmValidation_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me._frmValidation_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me.stbValidation = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
    Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
    Me.TimerPolling = New System.Windows.Forms.Timer(Me.components)
    Me.TimerToOpenNextBatch = New System.Windows.Forms.Timer(Me.components)
    Me.dockVal = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
    Me._frmValidationUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._frmValidationUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._frmValidationUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._frmValidationUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._frmValidationAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
    Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
    Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow()
    Me.Form1_Fill_Panel.SuspendLayout
    Me.CtlVerification1_Panel.SuspendLayout
    CType(Me.picBackground,System.ComponentModel.ISupportInitialize).BeginInit
    CType(Me.Toolbars,System.ComponentModel.ISupportInitialize).BeginInit
    CType(Me.stbValidation,System.ComponentModel.ISupportInitialize).BeginInit
    CType(Me.dockVal,System.ComponentModel.ISupportInitialize).BeginInit
    Me.WindowDockingArea1.SuspendLayout
    Me.DockableWindow1.SuspendLayout
    Me.SuspendLayout
    'BatchView1
    Me.BatchView1.AllowAdd = true
    Me.BatchView1.AllowBatchEditing = false
    Me.BatchView1.AllowCopyDocument = true
    Me.BatchView1.AllowCopyPage = true
    Me.BatchView1.AllowDelete = false
    Me.BatchView1.AllowDrag = false
    Me.BatchView1.AllowMoveDocument = true
    Me.BatchView1.AllowMoveFolder = true
    Me.BatchView1.AllowMovePage = true
    Me.BatchView1.AllowMultiSelect = false
    Me.BatchView1.AllowRenameFolder = true
    Me.BatchView1.AllowSorting = false
    Me.BatchView1.ColumnCount = 1
    Me.BatchView1.DisplayBatchNode = true
    Me.BatchView1.DisplayColumnHeaders = true
    Me.BatchView1.DisplayPages = true
    Me.BatchView1.DisplayRowNumbers = true
    Me.BatchView1.DisplayScriptErrorMessages = true
    resources.ApplyResources(Me.BatchView1, "BatchView1")
    Me.BatchView1.HeaderText = Nothing
    Me.BatchView1.MaxRetrySeconds = 0
    Me.BatchView1.MilliSecondsBetweenTries = 0
    Me.BatchView1.Name = "BatchView1"
    Me.BatchView1.RotateImagesOnDisk = false
    Me.BatchView1.RunInDesigner = false
    Me.BatchView1.SelectFirstDocumentOnFolderChange = true
    Me.BatchView1.SelectFirstPageOnDocumentChange = true
    Me.BatchView1.ShowSuppressRotateWarning = false
    Me.BatchView1.StateMode = Galtarix.Validation.BatchView.Mode.Selection
    Me.BatchView1.SupportHighAvailability = false
    Me.BatchView1.SuppressRotateWarning = false
    Me.BatchView1.ViewMode = Galtarix.Validation.ViewMode.AlwaysShowAllOpenDocuments
    'Form1_Fill_Panel
    Me.Form1_Fill_Panel.Controls.Add(Me.CtlVerification1_Panel)
    Me.Form1_Fill_Panel.Controls.Add(Me.picBackground)
    Me.Form1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
    resources.ApplyResources(Me.Form1_Fill_Panel, "Form1_Fill_Panel")
    Me.Form1_Fill_Panel.Name = "Form1_Fill_Panel"
    'CtlVerification1_Panel
    Me.CtlVerification1_Panel.Controls.Add(Me.CtlVerification1)
    resources.ApplyResources(Me.CtlVerification1_Panel, "CtlVerification1_Panel")
    Me.CtlVerification1_Panel.Name = "CtlVerification1_Panel"
    'CtlVerification1
    Me.CtlVerification1.AutomaticFocus = true
    Me.CtlVerification1.DefaultLeftMouseAction = Galtarix.Verification.VerificationUserSettings.eLeftMouseAction.SELECT_WORD
    resources.ApplyResources(Me.CtlVerification1, "CtlVerification1")
    Me.CtlVerification1.InsertMode = true
    Me.CtlVerification1.Modified = false
    Me.CtlVerification1.Name = "CtlVerification1"
    Me.CtlVerification1.ShowColorImage = true
    Me.CtlVerification1.TextColorNotVerified = System.Drawing.Color.FromArgb(CType(CType(209,Byte),Integer), CType(CType(17,Byte),Integer), CType(CType(27,Byte),Integer))
    Me.CtlVerification1.TextColorVerified = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(126,Byte),Integer), CType(CType(66,Byte),Integer))
    Me.CtlVerification1.ViewerHighlightColorNotVerified = CType(8290044UI,UInteger)
    Me.CtlVerification1.ViewerHighlightColorVerified = CType(11131800UI,UInteger)
    Me.CtlVerification1.ViewerWidth = 204
    Me.CtlVerification1.ViewerWindowState = System.Windows.Forms.FormWindowState.Normal
    'picBackground
    resources.ApplyResources(Me.picBackground, "picBackground")
    Me.picBackground.Name = "picBackground"
    Me.picBackground.TabStop = false
    '_frmValidation_Toolbars_Dock_Area_Left
    Me._frmValidation_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmValidation_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
    Me._frmValidation_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
    Me._frmValidation_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Left, "_frmValidation_Toolbars_Dock_Area_Left")
    Me._frmValidation_Toolbars_Dock_Area_Left.Name = "_frmValidation_Toolbars_Dock_Area_Left"
    Me._frmValidation_Toolbars_Dock_Area_Left.ToolbarsManager = Me.Toolbars
    'Toolbars
    Me.Toolbars.DesignerFlags = 1
    Me.Toolbars.DockWithinContainer = Me
    Me.Toolbars.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
    OptionSet5.AllowAllUp = false
    Me.Toolbars.OptionSets.Add(OptionSet5)
    Me.Toolbars.ShowFullMenusDelay = 500
    Me.Toolbars.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
    UltraToolbar16.DockedColumn = 2
    UltraToolbar16.DockedRow = 1
    UltraToolbar16.FloatingLocation = New System.Drawing.Point(0, 273)
    UltraToolbar16.FloatingSize = New System.Drawing.Size(100, 88)
    ButtonTool1.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
    ButtonTool1.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
    ButtonTool2.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
    ButtonTool3.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
    ButtonTool4.ForceApplyResources = "SharedProps"
    UltraToolbar16.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
    resources.ApplyResources(UltraToolbar16, "UltraToolbar1")
    UltraToolbar1.DockedColumn = 0
    UltraToolbar1.DockedRow = 0
    UltraToolbar1.FloatingLocation = New System.Drawing.Point(31, 121)
    UltraToolbar1.FloatingSize = New System.Drawing.Size(229, 41)
    UltraToolbar1.IsMainMenuBar = true
    resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
    PopupMenuTool1.ForceApplyResources = "SharedProps"
    resources.ApplyResources(PopupMenuTool19.SharedProps, "PopupMenuTool19.SharedProps")
    PopupMenuTool19.ForceApplyResources = "SharedProps"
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
    UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool19, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7, PopupMenuTool8, PopupMenuTool9})
    UltraToolbar1.ShowInToolbarList = false
    resources.ApplyResources(UltraToolbar1, "UltraToolbar2")
    UltraToolbar2.DockedColumn = 4
    UltraToolbar2.DockedRow = 1
    UltraToolbar2.FloatingLocation = New System.Drawing.Point(48, 163)
    UltraToolbar2.FloatingSize = New System.Drawing.Size(166, 24)
    resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
    ButtonTool5.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
    ButtonTool6.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
    ButtonTool7.ForceApplyResources = "SharedProps"
    StateButtonTool3.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
    StateButtonTool3.ForceApplyResources = "SharedProps"
    resources.ApplyResources(StateButtonTool6.SharedProps, "StateButtonTool6.SharedProps")
    StateButtonTool6.ForceApplyResources = "SharedProps"
    UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, StateButtonTool3, StateButtonTool6})
    resources.ApplyResources(UltraToolbar2, "UltraToolbar3")
    UltraToolbar8.DockedColumn = 0
    UltraToolbar8.DockedRow = 1
    UltraToolbar8.FloatingLocation = New System.Drawing.Point(82, 189)
    UltraToolbar8.FloatingSize = New System.Drawing.Size(166, 24)
    resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
    ButtonTool8.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
    ButtonTool9.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
    ButtonTool10.ForceApplyResources = "SharedProps"
    UltraToolbar8.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10})
    resources.ApplyResources(UltraToolbar8, "UltraToolbar4")
    UltraToolbar9.DockedColumn = 3
    UltraToolbar9.DockedRow = 1
    UltraToolbar9.FloatingSize = New System.Drawing.Size(238, 24)
    resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
    ButtonTool11.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
    ButtonTool12.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
    ButtonTool13.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool14.SharedProps")
    ButtonTool14.ForceApplyResources = "SharedProps"
    UltraToolbar9.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14})
    resources.ApplyResources(UltraToolbar9, "UltraToolbar5")
    UltraToolbar11.DockedColumn = 5
    UltraToolbar11.DockedRow = 1
    resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
    ButtonTool17.ForceApplyResources = "SharedProps"
    ButtonTool22.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool22.SharedProps, "ButtonTool22.SharedProps")
    ButtonTool22.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
    ButtonTool18.ForceApplyResources = "SharedProps"
    UltraToolbar11.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool22, ButtonTool18})
    resources.ApplyResources(UltraToolbar11, "UltraToolbar6")
    UltraToolbar12.DockedColumn = 1
    UltraToolbar12.DockedRow = 1
    UltraToolbar12.FloatingLocation = New System.Drawing.Point(27, 185)
    UltraToolbar12.FloatingSize = New System.Drawing.Size(188, 24)
    resources.ApplyResources(ButtonTool25.SharedProps, "ButtonTool25.SharedProps")
    ButtonTool25.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool26.SharedProps, "ButtonTool26.SharedProps")
    ButtonTool26.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool27.SharedProps, "ButtonTool27.SharedProps")
    ButtonTool27.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool28.SharedProps")
    ButtonTool28.ForceApplyResources = "SharedProps"
    UltraToolbar12.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28})
    UltraToolbar12.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[False]
    resources.ApplyResources(UltraToolbar12, "UltraToolbar7")
    Me.Toolbars.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar16, UltraToolbar1, UltraToolbar2, UltraToolbar8, UltraToolbar9, UltraToolbar11, UltraToolbar12})
    resources.ApplyResources(PopupMenuTool10.SharedPropsInternal, "PopupMenuTool10.SharedPropsInternal")
    ButtonTool31.InstanceProps.IsFirstInGroup = true
    ButtonTool32.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool32.SharedProps, "ButtonTool33.SharedProps")
    ButtonTool32.ForceApplyResources = "SharedProps"
    PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32})
    PopupMenuTool10.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool33.SharedPropsInternal, "ButtonTool34.SharedPropsInternal")
    ButtonTool33.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool33.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool11.SharedPropsInternal, "PopupMenuTool11.SharedPropsInternal")
    resources.ApplyResources(ButtonTool34.SharedProps, "ButtonTool35.SharedProps")
    ButtonTool34.ForceApplyResources = "SharedProps"
    ButtonTool35.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool35.SharedProps, "ButtonTool36.SharedProps")
    ButtonTool35.ForceApplyResources = "SharedProps"
    PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool34, ButtonTool35})
    PopupMenuTool11.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool12.SharedPropsInternal, "PopupMenuTool12.SharedPropsInternal")
    ButtonTool37.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool41.SharedProps, "ButtonTool41.SharedProps")
    ButtonTool41.ForceApplyResources = "SharedProps"
    PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool41})
    PopupMenuTool12.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool36.SharedPropsInternal, "ButtonTool42.SharedPropsInternal")
    ButtonTool36.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool36.ForceApplyResources = "SharedPropsInternal"
    Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
    resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
    resources.ApplyResources(Appearance2, "Appearance2")
    Appearance2.ForceApplyResources = "FontData|"
    ButtonTool43.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
    resources.ApplyResources(ButtonTool43.SharedPropsInternal, "ButtonTool43.SharedPropsInternal")
    ButtonTool43.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
    ButtonTool43.ForceApplyResources = "SharedPropsInternal"
    Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
    resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
    resources.ApplyResources(Appearance3, "Appearance3")
    Appearance3.ForceApplyResources = "FontData|"
    ButtonTool44.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
    resources.ApplyResources(ButtonTool44.SharedPropsInternal, "ButtonTool44.SharedPropsInternal")
    ButtonTool44.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlF
    ButtonTool44.ForceApplyResources = "SharedPropsInternal"
    Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
    resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
    resources.ApplyResources(Appearance4, "Appearance4")
    Appearance4.ForceApplyResources = "FontData|"
    ButtonTool45.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
    resources.ApplyResources(ButtonTool45.SharedPropsInternal, "ButtonTool45.SharedPropsInternal")
    ButtonTool45.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
    ButtonTool45.ForceApplyResources = "SharedPropsInternal"
    Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
    resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
    resources.ApplyResources(Appearance5, "Appearance5")
    Appearance5.ForceApplyResources = "FontData|"
    ButtonTool46.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
    resources.ApplyResources(ButtonTool46.SharedPropsInternal, "ButtonTool46.SharedPropsInternal")
    ButtonTool46.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlP
    ButtonTool46.ForceApplyResources = "SharedPropsInternal"
    Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
    resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
    resources.ApplyResources(Appearance6, "Appearance6")
    Appearance6.ForceApplyResources = "FontData|"
    ButtonTool47.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
    resources.ApplyResources(ButtonTool47.SharedPropsInternal, "ButtonTool47.SharedPropsInternal")
    ButtonTool47.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
    ButtonTool47.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool48.SharedPropsInternal, "ButtonTool48.SharedPropsInternal")
    ButtonTool48.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool48.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlG
    ButtonTool48.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool13.SharedPropsInternal, "PopupMenuTool13.SharedPropsInternal")
    ButtonTool52.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool52.SharedProps, "ButtonTool52.SharedProps")
    ButtonTool52.ForceApplyResources = "SharedProps"
    ButtonTool53.InstanceProps.IsFirstInGroup = true
    PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56})
    PopupMenuTool13.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool14.SharedPropsInternal, "PopupMenuTool14.SharedPropsInternal")
    ButtonTool15.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool15.SharedProps")
    ButtonTool15.ForceApplyResources = "SharedProps"
    ButtonTool58.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool58.SharedProps, "ButtonTool58.SharedProps")
    ButtonTool58.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool59.SharedProps, "ButtonTool59.SharedProps")
    ButtonTool59.ForceApplyResources = "SharedProps"
    PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15, ButtonTool58, ButtonTool59, ButtonTool60})
    PopupMenuTool14.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool15.SharedPropsInternal, "PopupMenuTool15.SharedPropsInternal")
    resources.ApplyResources(PopupMenuTool16.SharedProps, "PopupMenuTool16.SharedProps")
    PopupMenuTool16.ForceApplyResources = "SharedProps"
    StateButtonTool1.InstanceProps.IsFirstInGroup = true
    StateButtonTool2.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool1.SharedProps")
    StateButtonTool2.ForceApplyResources = "SharedProps"
    StateButtonTool9.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
    resources.ApplyResources(StateButtonTool9.SharedProps, "StateButtonTool2.SharedProps")
    StateButtonTool9.ForceApplyResources = "SharedProps"
    StateButtonTool10.Checked = true
    StateButtonTool10.InstanceProps.IsFirstInGroup = true
    StateButtonTool10.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
    resources.ApplyResources(StateButtonTool10.SharedProps, "StateButtonTool9.SharedProps")
    StateButtonTool10.ForceApplyResources = "SharedProps"
    StateButtonTool12.Checked = true
    StateButtonTool12.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
    resources.ApplyResources(StateButtonTool12.SharedProps, "StateButtonTool10.SharedProps")
    StateButtonTool12.ForceApplyResources = "SharedProps"
    PopupMenuTool17.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(PopupMenuTool17.SharedProps, "PopupMenuTool17.SharedProps")
    PopupMenuTool17.ForceApplyResources = "SharedProps"
    ButtonTool66.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool66.SharedProps, "ButtonTool66.SharedProps")
    ButtonTool66.ForceApplyResources = "SharedProps"
    PopupMenuTool15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool61, ButtonTool62, ButtonTool63, PopupMenuTool16, StateButtonTool1, StateButtonTool2, StateButtonTool9, StateButtonTool10, StateButtonTool12, PopupMenuTool17, ButtonTool66})
    PopupMenuTool15.ForceApplyResources = "SharedPropsInternal"
    Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
    resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
    resources.ApplyResources(Appearance7, "Appearance7")
    Appearance7.ForceApplyResources = "FontData|"
    ButtonTool67.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
    resources.ApplyResources(ButtonTool67.SharedPropsInternal, "ButtonTool67.SharedPropsInternal")
    ButtonTool67.ForceApplyResources = "SharedPropsInternal"
    Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
    resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
    resources.ApplyResources(Appearance8, "Appearance8")
    Appearance8.ForceApplyResources = "FontData|"
    ButtonTool68.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
    resources.ApplyResources(ButtonTool68.SharedPropsInternal, "ButtonTool68.SharedPropsInternal")
    ButtonTool68.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB
    ButtonTool68.ForceApplyResources = "SharedPropsInternal"
    Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
    resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
    resources.ApplyResources(Appearance9, "Appearance9")
    Appearance9.ForceApplyResources = "FontData|"
    ButtonTool69.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
    resources.ApplyResources(ButtonTool69.SharedPropsInternal, "ButtonTool69.SharedPropsInternal")
    ButtonTool69.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlB
    ButtonTool69.ForceApplyResources = "SharedPropsInternal"
    Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
    resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
    resources.ApplyResources(Appearance10, "Appearance10")
    Appearance10.ForceApplyResources = "FontData|"
    ButtonTool70.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
    resources.ApplyResources(ButtonTool70.SharedPropsInternal, "ButtonTool70.SharedPropsInternal")
    ButtonTool70.ForceApplyResources = "SharedPropsInternal"
    Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
    resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
    resources.ApplyResources(Appearance11, "Appearance11")
    Appearance11.ForceApplyResources = "FontData|"
    ButtonTool71.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
    resources.ApplyResources(ButtonTool71.SharedPropsInternal, "ButtonTool71.SharedPropsInternal")
    ButtonTool71.ForceApplyResources = "SharedPropsInternal"
    Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
    resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
    resources.ApplyResources(Appearance12, "Appearance12")
    Appearance12.ForceApplyResources = "FontData|"
    ButtonTool72.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
    resources.ApplyResources(ButtonTool72.SharedPropsInternal, "ButtonTool72.SharedPropsInternal")
    ButtonTool72.ForceApplyResources = "SharedPropsInternal"
    Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
    resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
    resources.ApplyResources(Appearance15, "Appearance15")
    Appearance15.ForceApplyResources = "FontData|"
    ButtonTool75.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
    resources.ApplyResources(ButtonTool75.SharedPropsInternal, "ButtonTool75.SharedPropsInternal")
    ButtonTool75.ForceApplyResources = "SharedPropsInternal"
    Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
    resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
    resources.ApplyResources(Appearance16, "Appearance16")
    Appearance16.ForceApplyResources = "FontData|"
    ButtonTool76.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
    resources.ApplyResources(ButtonTool76.SharedPropsInternal, "ButtonTool76.SharedPropsInternal")
    ButtonTool76.ForceApplyResources = "SharedPropsInternal"
    Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
    resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
    resources.ApplyResources(Appearance17, "Appearance17")
    Appearance17.ForceApplyResources = "FontData|"
    ButtonTool77.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
    resources.ApplyResources(ButtonTool77.SharedPropsInternal, "ButtonTool77.SharedPropsInternal")
    ButtonTool77.ForceApplyResources = "SharedPropsInternal"
    Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
    resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
    resources.ApplyResources(Appearance18, "Appearance18")
    Appearance18.ForceApplyResources = "FontData|"
    ButtonTool78.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
    resources.ApplyResources(ButtonTool78.SharedPropsInternal, "ButtonTool78.SharedPropsInternal")
    ButtonTool78.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlO
    ButtonTool78.ForceApplyResources = "SharedPropsInternal"
    Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
    resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
    resources.ApplyResources(Appearance19, "Appearance19")
    Appearance19.ForceApplyResources = "FontData|"
    ButtonTool79.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
    resources.ApplyResources(ButtonTool79.SharedPropsInternal, "ButtonTool79.SharedPropsInternal")
    ButtonTool79.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlL
    ButtonTool79.ForceApplyResources = "SharedPropsInternal"
    Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
    resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
    resources.ApplyResources(Appearance20, "Appearance20")
    Appearance20.ForceApplyResources = "FontData|"
    ButtonTool80.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
    resources.ApplyResources(ButtonTool80.SharedPropsInternal, "ButtonTool80.SharedPropsInternal")
    ButtonTool80.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlS
    ButtonTool80.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool97.SharedPropsInternal, "ButtonTool97.SharedPropsInternal")
    ButtonTool97.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool97.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlR
    ButtonTool97.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool20.SharedPropsInternal, "PopupMenuTool20.SharedPropsInternal")
    resources.ApplyResources(ButtonTool21.SharedProps, "ButtonTool21.SharedProps")
    ButtonTool21.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool99.SharedProps, "ButtonTool99.SharedProps")
    ButtonTool99.ForceApplyResources = "SharedProps"
    ButtonTool100.InstanceProps.IsFirstInGroup = true
    resources.ApplyResources(ButtonTool100.SharedProps, "ButtonTool100.SharedProps")
    ButtonTool100.ForceApplyResources = "SharedProps"
    PopupMenuTool20.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool21, ButtonTool99, ButtonTool100})
    PopupMenuTool20.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool101.SharedPropsInternal, "ButtonTool101.SharedPropsInternal")
    ButtonTool101.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool101.ForceApplyResources = "SharedPropsInternal"
    ButtonTool102.SharedPropsInternal.AccessibleRole = System.Windows.Forms.AccessibleRole.PageTab
    Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
    resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
    resources.ApplyResources(Appearance23, "Appearance23")
    Appearance23.ForceApplyResources = "FontData|"
    ButtonTool102.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
    resources.ApplyResources(ButtonTool102.SharedPropsInternal, "ButtonTool102.SharedPropsInternal")
    ButtonTool102.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool103.SharedPropsInternal, "ButtonTool103.SharedPropsInternal")
    ButtonTool103.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool103.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.ShiftF4
    ButtonTool103.ForceApplyResources = "SharedPropsInternal"
    Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
    resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
    resources.ApplyResources(Appearance26, "Appearance26")
    Appearance26.ForceApplyResources = "FontData|"
    ButtonTool106.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
    resources.ApplyResources(ButtonTool106.SharedPropsInternal, "ButtonTool106.SharedPropsInternal")
    ButtonTool106.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlN
    ButtonTool106.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool108.SharedPropsInternal, "ButtonTool108.SharedPropsInternal")
    ButtonTool108.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool108.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlU
    ButtonTool108.ForceApplyResources = "SharedPropsInternal"
    StateButtonTool11.Checked = true
    StateButtonTool11.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
    resources.ApplyResources(StateButtonTool11.SharedPropsInternal, "StateButtonTool12.SharedPropsInternal")
    StateButtonTool11.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    StateButtonTool11.SharedPropsInternal.Visible = false
    StateButtonTool11.ForceApplyResources = "SharedPropsInternal"
    Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
    resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
    resources.ApplyResources(Appearance29, "Appearance29")
    Appearance29.ForceApplyResources = "FontData|"
    ButtonTool111.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
    resources.ApplyResources(ButtonTool111.SharedPropsInternal, "ButtonTool111.SharedPropsInternal")
    ButtonTool111.ForceApplyResources = "SharedPropsInternal"
    Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
    resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
    resources.ApplyResources(Appearance30, "Appearance30")
    Appearance30.ForceApplyResources = "FontData|"
    ButtonTool112.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
    resources.ApplyResources(ButtonTool112.SharedPropsInternal, "ButtonTool112.SharedPropsInternal")
    ButtonTool112.ForceApplyResources = "SharedPropsInternal"
    Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
    resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
    resources.ApplyResources(Appearance31, "Appearance31")
    Appearance31.ForceApplyResources = "FontData|"
    ButtonTool113.SharedPropsInternal.AppearancesSmall.Appearance = Appearance31
    resources.ApplyResources(ButtonTool113.SharedPropsInternal, "ButtonTool113.SharedPropsInternal")
    ButtonTool113.ForceApplyResources = "SharedPropsInternal"
    Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
    resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
    resources.ApplyResources(Appearance32, "Appearance32")
    Appearance32.ForceApplyResources = "FontData|"
    ButtonTool114.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
    resources.ApplyResources(ButtonTool114.SharedPropsInternal, "ButtonTool114.SharedPropsInternal")
    ButtonTool114.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool21.SharedPropsInternal, "PopupMenuTool21.SharedPropsInternal")
    ButtonTool115.InstanceProps.IsFirstInGroup = true
    PopupMenuTool21.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool115, ButtonTool116, ButtonTool117, ButtonTool118})
    PopupMenuTool21.ForceApplyResources = "SharedPropsInternal"
    StateButtonTool13.Checked = true
    StateButtonTool13.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
    resources.ApplyResources(StateButtonTool13.SharedPropsInternal, "StateButtonTool13.SharedPropsInternal")
    StateButtonTool13.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    StateButtonTool13.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool121.SharedPropsInternal, "ButtonTool121.SharedPropsInternal")
    ButtonTool121.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool121.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool23.SharedPropsInternal, "PopupMenuTool23.SharedPropsInternal")
    PopupMenuTool23.SharedPropsInternal.ShowInCustomizer = false
    resources.ApplyResources(ButtonTool127.SharedProps, "ButtonTool127.SharedProps")
    ButtonTool127.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool128.SharedProps, "ButtonTool128.SharedProps")
    ButtonTool128.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool129.SharedProps, "ButtonTool129.SharedProps")
    ButtonTool129.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool130.SharedProps, "ButtonTool130.SharedProps")
    ButtonTool130.ForceApplyResources = "SharedProps"
    PopupMenuTool23.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool127, ButtonTool128, ButtonTool129, ButtonTool130})
    PopupMenuTool23.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool133.SharedPropsInternal, "ButtonTool133.SharedPropsInternal")
    ButtonTool133.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool133.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool134.SharedPropsInternal, "ButtonTool134.SharedPropsInternal")
    ButtonTool134.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool134.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool135.SharedPropsInternal, "ButtonTool135.SharedPropsInternal")
    ButtonTool135.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool135.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool136.SharedPropsInternal, "ButtonTool136.SharedPropsInternal")
    ButtonTool136.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool136.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool24.SharedPropsInternal, "PopupMenuTool24.SharedPropsInternal")
    PopupMenuTool24.SharedPropsInternal.ShowInCustomizer = false
    resources.ApplyResources(ButtonTool137.SharedProps, "ButtonTool137.SharedProps")
    ButtonTool137.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool20.SharedProps")
    ButtonTool20.ForceApplyResources = "SharedProps"
    resources.ApplyResources(PopupMenuTool25.SharedProps, "PopupMenuTool25.SharedProps")
    PopupMenuTool25.ForceApplyResources = "SharedProps"
    PopupMenuTool24.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool137, ButtonTool20, PopupMenuTool25})
    PopupMenuTool24.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool141.SharedPropsInternal, "ButtonTool141.SharedPropsInternal")
    ButtonTool141.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool141.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool28.SharedPropsInternal, "PopupMenuTool28.SharedPropsInternal")
    PopupMenuTool28.SharedPropsInternal.ShowInCustomizer = false
    resources.ApplyResources(ButtonTool144.SharedProps, "ButtonTool144.SharedProps")
    ButtonTool144.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool145.SharedProps, "ButtonTool145.SharedProps")
    ButtonTool145.ForceApplyResources = "SharedProps"
    PopupMenuTool28.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool144, ButtonTool145})
    PopupMenuTool28.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool33.SharedPropsInternal, "PopupMenuTool33.SharedPropsInternal")
    PopupMenuTool33.SharedPropsInternal.ShowInCustomizer = false
    ButtonTool148.InstanceProps.IsFirstInGroup = true
    PopupMenuTool33.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool146, ButtonTool147, ButtonTool148})
    PopupMenuTool33.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool34.SharedPropsInternal, "PopupMenuTool34.SharedPropsInternal")
    PopupMenuTool34.SharedPropsInternal.ShowInCustomizer = false
    PopupMenuTool34.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool151, ButtonTool152, ButtonTool153, ButtonTool154})
    PopupMenuTool34.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool35.SharedPropsInternal, "PopupMenuTool35.SharedPropsInternal")
    PopupMenuTool35.SharedPropsInternal.ShowInCustomizer = false
    ButtonTool169.InstanceProps.IsFirstInGroup = true
    PopupMenuTool35.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool163, ButtonTool164, ButtonTool169, ButtonTool170, ButtonTool171, ButtonTool172, ButtonTool173})
    PopupMenuTool35.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool36.SharedPropsInternal, "PopupMenuTool36.SharedPropsInternal")
    PopupMenuTool36.SharedPropsInternal.ShowInCustomizer = false
    ButtonTool180.InstanceProps.IsFirstInGroup = true
    ButtonTool181.InstanceProps.IsFirstInGroup = true
    PopupMenuTool36.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool178, ButtonTool179, ButtonTool180, ButtonTool181, ButtonTool182, ButtonTool183, ButtonTool184})
    PopupMenuTool36.ForceApplyResources = "SharedPropsInternal"
    Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
    resources.ApplyResources(Appearance42.FontData, "Appearance42.FontData")
    resources.ApplyResources(Appearance42, "Appearance42")
    Appearance42.ForceApplyResources = "FontData|"
    StateButtonTool22.SharedPropsInternal.AppearancesSmall.Appearance = Appearance42
    resources.ApplyResources(StateButtonTool22.SharedPropsInternal, "StateButtonTool22.SharedPropsInternal")
    StateButtonTool22.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool37.SharedPropsInternal, "PopupMenuTool37.SharedPropsInternal")
    PopupMenuTool37.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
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
    PopupMenuTool37.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool245.SharedPropsInternal, "ButtonTool245.SharedPropsInternal")
    ButtonTool245.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool245.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool246.SharedPropsInternal, "ButtonTool246.SharedPropsInternal")
    ButtonTool246.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool246.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool247.SharedPropsInternal, "ButtonTool247.SharedPropsInternal")
    ButtonTool247.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool247.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool248.SharedPropsInternal, "ButtonTool248.SharedPropsInternal")
    ButtonTool248.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool248.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool249.SharedPropsInternal, "ButtonTool249.SharedPropsInternal")
    ButtonTool249.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool249.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool250.SharedPropsInternal, "ButtonTool250.SharedPropsInternal")
    ButtonTool250.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool250.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool251.SharedPropsInternal, "ButtonTool251.SharedPropsInternal")
    ButtonTool251.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool251.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool252.SharedPropsInternal, "ButtonTool252.SharedPropsInternal")
    ButtonTool252.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool252.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool253.SharedPropsInternal, "ButtonTool253.SharedPropsInternal")
    ButtonTool253.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool253.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool254.SharedPropsInternal, "ButtonTool254.SharedPropsInternal")
    ButtonTool254.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool254.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool255.SharedPropsInternal, "ButtonTool255.SharedPropsInternal")
    ButtonTool255.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool255.ForceApplyResources = "SharedPropsInternal"
    resources.ApplyResources(ButtonTool256.SharedPropsInternal, "ButtonTool256.SharedPropsInternal")
    ButtonTool256.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
    ButtonTool256.ForceApplyResources = "SharedPropsInternal"
    Appearance35.Image = My.Resources.FieldNotVerified_256_16
    resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
    resources.ApplyResources(Appearance35, "Appearance35")
    Appearance35.ForceApplyResources = "FontData|"
    ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance35
    resources.ApplyResources(ButtonTool16.SharedPropsInternal, "ButtonTool16.SharedPropsInternal")
    ButtonTool16.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F4
    resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool16.SharedProps")
    ButtonTool16.ForceApplyResources = "SharedProps|SharedPropsInternal"
    resources.ApplyResources(PopupMenuTool18.SharedPropsInternal, "PopupMenuTool18.SharedPropsInternal")
    PopupMenuTool18.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool96, ButtonTool107})
    resources.ApplyResources(PopupMenuTool18.SharedProps, "PopupMenuTool18.SharedProps")
    PopupMenuTool18.ForceApplyResources = "SharedProps|SharedPropsInternal"
    resources.ApplyResources(ButtonTool19.SharedPropsInternal, "ButtonTool19.SharedPropsInternal")
    resources.ApplyResources(ButtonTool19.SharedProps, "ButtonTool19.SharedProps")
    ButtonTool19.ForceApplyResources = "SharedProps|SharedPropsInternal"
    Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
    resources.ApplyResources(Appearance36.FontData, "Appearance36.FontData")
    resources.ApplyResources(Appearance36, "Appearance36")
    Appearance36.ForceApplyResources = "FontData|"
    ButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
    resources.ApplyResources(ButtonTool23.SharedPropsInternal, "ButtonTool23.SharedPropsInternal")
    resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
    ButtonTool23.ForceApplyResources = "SharedProps|SharedPropsInternal"
    Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
    resources.ApplyResources(Appearance37.FontData, "Appearance37.FontData")
    resources.ApplyResources(Appearance37, "Appearance37")
    Appearance37.ForceApplyResources = "FontData|"
    StateButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance37
    resources.ApplyResources(StateButtonTool4.SharedPropsInternal, "StateButtonTool4.SharedPropsInternal")
    StateButtonTool4.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
    resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
    StateButtonTool4.ForceApplyResources = "SharedProps|SharedPropsInternal"
    StateButtonTool5.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
    Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
    resources.ApplyResources(Appearance38.FontData, "Appearance38.FontData")
    resources.ApplyResources(Appearance38, "Appearance38")
    Appearance38.ForceApplyResources = "FontData|"
    StateButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance38
    resources.ApplyResources(StateButtonTool5.SharedPropsInternal, "StateButtonTool5.SharedPropsInternal")
    StateButtonTool5.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
    resources.ApplyResources(StateButtonTool5.SharedProps, "StateButtonTool5.SharedProps")
    StateButtonTool5.ForceApplyResources = "SharedProps|SharedPropsInternal"
    Me.Toolbars.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool10, ButtonTool33, PopupMenuTool11, PopupMenuTool12, ButtonTool36, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, PopupMenuTool13, PopupMenuTool14, PopupMenuTool15, ButtonTool67, ButtonTool68, ButtonTool69, ButtonTool70, ButtonTool71, ButtonTool72, ButtonTool75, ButtonTool76, ButtonTool77, ButtonTool78, ButtonTool79, ButtonTool80, ButtonTool97, PopupMenuTool20, ButtonTool101, ButtonTool102, ButtonTool103, ButtonTool106, ButtonTool108, StateButtonTool11, ButtonTool111, ButtonTool112, ButtonTool113, ButtonTool114, PopupMenuTool21, StateButtonTool13, ButtonTool121, PopupMenuTool23, ButtonTool133, ButtonTool134, ButtonTool135, ButtonTool136, PopupMenuTool24, ButtonTool141, PopupMenuTool28, PopupMenuTool33, PopupMenuTool34, PopupMenuTool35, PopupMenuTool36, StateButtonTool22, PopupMenuTool37, ButtonTool245, ButtonTool246, ButtonTool247, ButtonTool248, ButtonTool249, ButtonTool250, ButtonTool251, ButtonTool252, ButtonTool253, ButtonTool254, ButtonTool255, ButtonTool256, ButtonTool16, PopupMenuTool18, ButtonTool19, ButtonTool23, StateButtonTool4, StateButtonTool5})
    '_frmValidation_Toolbars_Dock_Area_Right
    Me._frmValidation_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmValidation_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
    Me._frmValidation_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
    Me._frmValidation_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Right, "_frmValidation_Toolbars_Dock_Area_Right")
    Me._frmValidation_Toolbars_Dock_Area_Right.Name = "_frmValidation_Toolbars_Dock_Area_Right"
    Me._frmValidation_Toolbars_Dock_Area_Right.ToolbarsManager = Me.Toolbars
    '_frmValidation_Toolbars_Dock_Area_Top
    Me._frmValidation_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmValidation_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
    Me._frmValidation_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
    Me._frmValidation_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Top, "_frmValidation_Toolbars_Dock_Area_Top")
    Me._frmValidation_Toolbars_Dock_Area_Top.Name = "_frmValidation_Toolbars_Dock_Area_Top"
    Me._frmValidation_Toolbars_Dock_Area_Top.ToolbarsManager = Me.Toolbars
    '_frmValidation_Toolbars_Dock_Area_Bottom
    Me._frmValidation_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmValidation_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158,Byte),Integer), CType(CType(190,Byte),Integer), CType(CType(245,Byte),Integer))
    Me._frmValidation_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
    Me._frmValidation_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Bottom, "_frmValidation_Toolbars_Dock_Area_Bottom")
    Me._frmValidation_Toolbars_Dock_Area_Bottom.Name = "_frmValidation_Toolbars_Dock_Area_Bottom"
    Me._frmValidation_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.Toolbars
    'stbValidation
    resources.ApplyResources(Me.stbValidation, "stbValidation")
    Me.stbValidation.Name = "stbValidation"
    UltraStatusPanel1.Key = "Info"
    UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
    UltraStatusPanel1.Width = 300
    UltraStatusPanel2.Key = "Keyboard"
    UltraStatusPanel2.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.IndicatorOnly
    UltraStatusPanel2.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
    UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
    UltraStatusPanel2.Width = 35
    UltraStatusPanel3.Key = "KeyboardNumLock"
    UltraStatusPanel3.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.IndicatorOnly
    UltraStatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
    UltraStatusPanel3.Width = 35
    UltraStatusPanel4.Key = "KeyboardCaps"
    UltraStatusPanel4.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.IndicatorOnly
    UltraStatusPanel4.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.CapsLock
    UltraStatusPanel4.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
    UltraStatusPanel4.Width = 40
    UltraStatusPanel5.Key = "Folder"
    UltraStatusPanel6.Key = "Document"
    UltraStatusPanel7.Key = "Page"
    UltraStatusPanel7.Width = 150
    UltraStatusPanel8.Key = "Invalid"
    UltraStatusPanel8.Width = 120
    Me.stbValidation.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3, UltraStatusPanel4, UltraStatusPanel5, UltraStatusPanel6, UltraStatusPanel7, UltraStatusPanel8})
    'dockVal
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
    DockAreaPane1.Size = New System.Drawing.Size(193, 393)
    Me.dockVal.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1})
    Me.dockVal.HostControl = Me
    Me.dockVal.ShowToolTips = false
    Appearance1.BackColor = System.Drawing.Color.Transparent
    Appearance1.BorderColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Appearance1, "Appearance1")
    resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
    Appearance1.ForceApplyResources = "|FontData"
    Me.dockVal.SplitterBarAppearance = Appearance1
    '_frmValidationUnpinnedTabAreaLeft
    resources.ApplyResources(Me._frmValidationUnpinnedTabAreaLeft, "_frmValidationUnpinnedTabAreaLeft")
    Me._frmValidationUnpinnedTabAreaLeft.Name = "_frmValidationUnpinnedTabAreaLeft"
    Me._frmValidationUnpinnedTabAreaLeft.Owner = Me.dockVal
    '_frmValidationUnpinnedTabAreaRight
    resources.ApplyResources(Me._frmValidationUnpinnedTabAreaRight, "_frmValidationUnpinnedTabAreaRight")
    Me._frmValidationUnpinnedTabAreaRight.Name = "_frmValidationUnpinnedTabAreaRight"
    Me._frmValidationUnpinnedTabAreaRight.Owner = Me.dockVal
    '_frmValidationUnpinnedTabAreaTop
    resources.ApplyResources(Me._frmValidationUnpinnedTabAreaTop, "_frmValidationUnpinnedTabAreaTop")
    Me._frmValidationUnpinnedTabAreaTop.Name = "_frmValidationUnpinnedTabAreaTop"
    Me._frmValidationUnpinnedTabAreaTop.Owner = Me.dockVal
    '_frmValidationUnpinnedTabAreaBottom
    resources.ApplyResources(Me._frmValidationUnpinnedTabAreaBottom, "_frmValidationUnpinnedTabAreaBottom")
    Me._frmValidationUnpinnedTabAreaBottom.Name = "_frmValidationUnpinnedTabAreaBottom"
    Me._frmValidationUnpinnedTabAreaBottom.Owner = Me.dockVal
    '_frmValidationAutoHideControl
    resources.ApplyResources(Me._frmValidationAutoHideControl, "_frmValidationAutoHideControl")
    Me._frmValidationAutoHideControl.Name = "_frmValidationAutoHideControl"
    Me._frmValidationAutoHideControl.Owner = Me.dockVal
    'WindowDockingArea1
    Me.WindowDockingArea1.Controls.Add(Me.DockableWindow1)
    resources.ApplyResources(Me.WindowDockingArea1, "WindowDockingArea1")
    Me.WindowDockingArea1.Name = "WindowDockingArea1"
    Me.WindowDockingArea1.Owner = Me.dockVal
    Me.WindowDockingArea1.TabStop = false
    'DockableWindow1
    Me.DockableWindow1.Controls.Add(Me.BatchView1)
    resources.ApplyResources(Me.DockableWindow1, "DockableWindow1")
    Me.DockableWindow1.Name = "DockableWindow1"
    Me.DockableWindow1.Owner = Me.dockVal
    'frmVerification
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
    Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Bottom)
    Me.Controls.Add(Me.stbValidation)
    Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Top)
    Me.KeyPreview = true
    Me.Name = "frmVerification"
    Me.Form1_Fill_Panel.ResumeLayout(false)
    Me.CtlVerification1_Panel.ResumeLayout(false)
    CType(Me.picBackground,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me.Toolbars,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me.stbValidation,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me.dockVal,System.ComponentModel.ISupportInitialize).EndInit
    Me.WindowDockingArea1.ResumeLayout(false)
    Me.DockableWindow1.ResumeLayout(false)
    Me.ResumeLayout(false)

End Sub

End Class
