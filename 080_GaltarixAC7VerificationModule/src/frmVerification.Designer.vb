Partial Class frmVerification
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerification))
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel7 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel8 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft, New System.Guid("19305325-231c-4e1e-9f0f-5afde825029c"))
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("93eac947-a3d6-424d-ac90-9a8cb4f084ec"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("19305325-231c-4e1e-9f0f-5afde825029c"), -1)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ValidationMode")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Document")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim PopupMenuTool19 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("View")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Batch")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim UltraToolbar5 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Page")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim UltraToolbar6 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Field")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
        Dim UltraToolbar7 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Folder")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ButtonTool79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool80 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool81 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool82 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim ButtonTool83 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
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
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
        Dim PopupMenuTool15 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim PopupMenuTool16 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image", "")
        Dim StateButtonTool10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
        Dim PopupMenuTool17 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
        Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
        Dim ButtonTool89 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool87 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Color Image", "")
        Dim ButtonTool84 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool85 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool86 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool20 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
        Dim ButtonTool90 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
        Dim ButtonTool91 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
        Dim StateButtonTool11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
        Dim ButtonTool127 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
        Dim PopupMenuTool24 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
        Dim ButtonTool128 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerLeft")
        Dim ButtonTool129 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerRight")
        Dim ButtonTool130 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerTop")
        Dim ButtonTool132 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerBottom")
        Dim ButtonTool133 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerLeft")
        Dim ButtonTool134 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerRight")
        Dim ButtonTool135 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerTop")
        Dim ButtonTool136 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockTypeViewerBottom")
        Dim PopupMenuTool25 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
        Dim ButtonTool137 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
        Dim PopupMenuTool21 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
        Dim ButtonTool88 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
        Dim PopupMenuTool22 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("EditBatchContext")
        Dim ButtonTool144 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool145 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim PopupMenuTool26 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch_Context")
        Dim ButtonTool152 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool153 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool154 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim PopupMenuTool34 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder_Context")
        Dim ButtonTool155 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
        Dim ButtonTool157 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
        Dim ButtonTool158 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
        Dim ButtonTool159 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
        Dim PopupMenuTool42 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Context")
        Dim ButtonTool160 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool161 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim ButtonTool162 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool163 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool164 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool165 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool166 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoToDocument")
        Dim PopupMenuTool43 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page_Context")
        Dim ButtonTool169 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool170 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim ButtonTool171 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PageProperties")
        Dim ButtonTool172 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim ButtonTool173 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim ButtonTool174 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim ButtonTool176 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim StateButtonTool12 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AutomaticZoom", "")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool23 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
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
        Dim ButtonTool193 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
        Dim ButtonTool194 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
        Dim ButtonTool195 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
        Dim ButtonTool196 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
        Dim ButtonTool197 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopLeft")
        Dim ButtonTool199 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageTopRight")
        Dim ButtonTool200 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomLeft")
        Dim ButtonTool201 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentPageBottomRight")
        Dim ButtonTool202 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopLeft")
        Dim ButtonTool203 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageTopRight")
        Dim ButtonTool204 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomLeft")
        Dim ButtonTool205 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPageBottomRight")
        Dim ButtonTool246 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool18 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim ButtonTool206 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool207 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Unreject")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Script")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.BatchView1 = New Galtarix.Validation.BatchView
        Me.Form1_Fill_Panel = New System.Windows.Forms.Panel
        Me.CtlVerification1_Panel = New System.Windows.Forms.Panel
        Me.CtlVerification1 = New Galtarix.Verification.ctlVerification
        Me.picBackground = New System.Windows.Forms.PictureBox
        Me._frmValidation_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidation_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidation_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidation_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.stbValidation = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPolling = New System.Windows.Forms.Timer(Me.components)
        Me.dockVal = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._frmValidationUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmValidationUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmValidationUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmValidationUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._frmValidationAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.utmVer = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.Form1_Fill_Panel.SuspendLayout()
        Me.CtlVerification1_Panel.SuspendLayout()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dockVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WindowDockingArea1.SuspendLayout()
        Me.DockableWindow1.SuspendLayout()
        CType(Me.utmVer, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BatchView1.RotateImagesOnDisk = False
        Me.BatchView1.ScriptEventsEnabled = True
        Me.BatchView1.SelectFirstDocumentOnFolderChange = True
        Me.BatchView1.SelectFirstPageOnDocumentChange = True
        Me.BatchView1.StateMode = Galtarix.Validation.BatchView.Mode.Edit
        Me.BatchView1.SupportHighAvailability = False
        Me.BatchView1.SupportMultiPageTif = True
        Me.BatchView1.TrainedDocumentCutIcon = CType(resources.GetObject("BatchView1.TrainedDocumentCutIcon"), System.Drawing.Icon)
        Me.BatchView1.TrainedDocumentIcon = CType(resources.GetObject("BatchView1.TrainedDocumentIcon"), System.Drawing.Icon)
        Me.BatchView1.TrainedDocumentInvalidCutIcon = CType(resources.GetObject("BatchView1.TrainedDocumentInvalidCutIcon"), System.Drawing.Icon)
        Me.BatchView1.TrainedDocumentInvalidIcon = CType(resources.GetObject("BatchView1.TrainedDocumentInvalidIcon"), System.Drawing.Icon)
        Me.BatchView1.ViewMode = Galtarix.Validation.ViewMode.Details
        '
        'Form1_Fill_Panel
        '
        Me.Form1_Fill_Panel.Controls.Add(Me.CtlVerification1_Panel)
        Me.Form1_Fill_Panel.Controls.Add(Me.picBackground)
        Me.Form1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Form1_Fill_Panel, "Form1_Fill_Panel")
        Me.Form1_Fill_Panel.Name = "Form1_Fill_Panel"
        '
        'CtlVerification1_Panel
        '
        Me.CtlVerification1_Panel.Controls.Add(Me.CtlVerification1)
        resources.ApplyResources(Me.CtlVerification1_Panel, "CtlVerification1_Panel")
        Me.CtlVerification1_Panel.Name = "CtlVerification1_Panel"
        '
        'CtlVerification1
        '
        Me.CtlVerification1.AutomaticFocus = True
        Me.CtlVerification1.DefaultLeftMouseAction = Galtarix.Verification.VerificationUserSettings.eLeftMouseAction.Zoom
        resources.ApplyResources(Me.CtlVerification1, "CtlVerification1")
        Me.CtlVerification1.InsertMode = True
        Me.CtlVerification1.Modified = False
        Me.CtlVerification1.Name = "CtlVerification1"
        Me.CtlVerification1.ShowColorImage = True
        Me.CtlVerification1.TextColorNotVerified = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.CtlVerification1.TextColorVerified = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.CtlVerification1.ViewerHighlightColorNotVerified = CType(8290044, UInt32)
        Me.CtlVerification1.ViewerHighlightColorVerified = CType(11131800, UInt32)
        Me.CtlVerification1.ViewerWidth = 204
        Me.CtlVerification1.ViewerWindowState = System.Windows.Forms.FormWindowState.Normal
        '
        'picBackground
        '
        resources.ApplyResources(Me.picBackground, "picBackground")
        Me.picBackground.Name = "picBackground"
        Me.picBackground.TabStop = False
        '
        '_frmValidation_Toolbars_Dock_Area_Left
        '
        Me._frmValidation_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmValidation_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Left, "_frmValidation_Toolbars_Dock_Area_Left")
        Me._frmValidation_Toolbars_Dock_Area_Left.Name = "_frmValidation_Toolbars_Dock_Area_Left"
        Me._frmValidation_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmVer
        '
        '_frmValidation_Toolbars_Dock_Area_Right
        '
        Me._frmValidation_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmValidation_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Right, "_frmValidation_Toolbars_Dock_Area_Right")
        Me._frmValidation_Toolbars_Dock_Area_Right.Name = "_frmValidation_Toolbars_Dock_Area_Right"
        Me._frmValidation_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmVer
        '
        '_frmValidation_Toolbars_Dock_Area_Top
        '
        Me._frmValidation_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmValidation_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Top, "_frmValidation_Toolbars_Dock_Area_Top")
        Me._frmValidation_Toolbars_Dock_Area_Top.Name = "_frmValidation_Toolbars_Dock_Area_Top"
        Me._frmValidation_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmVer
        '
        '_frmValidation_Toolbars_Dock_Area_Bottom
        '
        Me._frmValidation_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmValidation_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Bottom, "_frmValidation_Toolbars_Dock_Area_Bottom")
        Me._frmValidation_Toolbars_Dock_Area_Bottom.Name = "_frmValidation_Toolbars_Dock_Area_Bottom"
        Me._frmValidation_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmVer
        '
        'stbValidation
        '
        resources.ApplyResources(Me.stbValidation, "stbValidation")
        Me.stbValidation.Name = "stbValidation"
        UltraStatusPanel1.Key = "Info"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel1.Width = 300
        UltraStatusPanel2.Key = "Keyboard"
        UltraStatusPanel2.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.ToggleState
        UltraStatusPanel2.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        UltraStatusPanel2.Width = 35
        UltraStatusPanel3.Key = "KeyboardNumLock"
        UltraStatusPanel3.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.ToggleState
        UltraStatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        UltraStatusPanel3.Width = 35
        UltraStatusPanel4.Key = "KeyboardCaps"
        UltraStatusPanel4.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.ToggleState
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
        DockAreaPane1.Size = New System.Drawing.Size(193, 336)
        Me.dockVal.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1})
        Me.dockVal.HostControl = Me
        Me.dockVal.ShowToolTips = False
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BorderColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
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
        'utmVer
        '
        Me.utmVer.DesignerFlags = 1
        Me.utmVer.DockWithinContainer = Me
        Me.utmVer.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        OptionSet1.AllowAllUp = False
        Me.utmVer.OptionSets.Add(OptionSet1)
        Me.utmVer.ShowFullMenusDelay = 500
        Me.utmVer.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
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
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(31, 121)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(229, 41)
        UltraToolbar2.IsMainMenuBar = True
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
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool19, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7, PopupMenuTool8, PopupMenuTool9})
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
        resources.ApplyResources(StateButtonTool6.SharedProps, "StateButtonTool6.SharedProps")
        StateButtonTool6.ForceApplyResources = "SharedProps"
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, StateButtonTool3, StateButtonTool6})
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
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10})
        resources.ApplyResources(UltraToolbar4, "UltraToolbar4")
        UltraToolbar5.DockedColumn = 3
        UltraToolbar5.DockedRow = 1
        UltraToolbar5.FloatingSize = New System.Drawing.Size(238, 24)
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool13.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool14.SharedProps")
        ButtonTool14.ForceApplyResources = "SharedProps"
        UltraToolbar5.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14})
        resources.ApplyResources(UltraToolbar5, "UltraToolbar5")
        UltraToolbar6.DockedColumn = 5
        UltraToolbar6.DockedRow = 1
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        ButtonTool22.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool22.SharedProps, "ButtonTool22.SharedProps")
        ButtonTool22.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        UltraToolbar6.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool22, ButtonTool18})
        resources.ApplyResources(UltraToolbar6, "UltraToolbar6")
        UltraToolbar7.DockedColumn = 1
        UltraToolbar7.DockedRow = 1
        UltraToolbar7.FloatingLocation = New System.Drawing.Point(27, 185)
        UltraToolbar7.FloatingSize = New System.Drawing.Size(188, 24)
        resources.ApplyResources(ButtonTool25.SharedProps, "ButtonTool25.SharedProps")
        ButtonTool25.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool26.SharedProps, "ButtonTool26.SharedProps")
        ButtonTool26.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool27.SharedProps, "ButtonTool27.SharedProps")
        ButtonTool27.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool28.SharedProps")
        ButtonTool28.ForceApplyResources = "SharedProps"
        UltraToolbar7.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28})
        UltraToolbar7.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        resources.ApplyResources(UltraToolbar7, "UltraToolbar7")
        Me.utmVer.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2, UltraToolbar3, UltraToolbar4, UltraToolbar5, UltraToolbar6, UltraToolbar7})
        PopupMenuTool10.SharedProps.Caption = resources.GetString("resource.Caption")
        PopupMenuTool10.SharedProps.Category = resources.GetString("resource.Category")
        ButtonTool24.InstanceProps.IsFirstInGroup = True
        ButtonTool81.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool81.SharedProps, "ButtonTool33.SharedProps")
        ButtonTool81.ForceApplyResources = "SharedProps"
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool79, ButtonTool80, ButtonTool24, ButtonTool81})
        ButtonTool32.SharedProps.Caption = resources.GetString("resource.Caption1")
        ButtonTool32.SharedProps.Category = resources.GetString("resource.Category1")
        ButtonTool32.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        PopupMenuTool11.SharedProps.Caption = resources.GetString("resource.Caption2")
        PopupMenuTool11.SharedProps.Category = resources.GetString("resource.Category2")
        resources.ApplyResources(ButtonTool82.SharedProps, "ButtonTool35.SharedProps")
        ButtonTool82.ForceApplyResources = "SharedProps"
        ButtonTool83.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool83.SharedProps, "ButtonTool36.SharedProps")
        ButtonTool83.ForceApplyResources = "SharedProps"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool82, ButtonTool83})
        PopupMenuTool12.SharedProps.Caption = resources.GetString("resource.Caption3")
        PopupMenuTool12.SharedProps.Category = resources.GetString("resource.Category3")
        ButtonTool33.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool37.SharedProps, "ButtonTool41.SharedProps")
        ButtonTool37.ForceApplyResources = "SharedProps"
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36, ButtonTool37})
        ButtonTool41.SharedProps.Caption = resources.GetString("resource.Caption4")
        ButtonTool41.SharedProps.Category = resources.GetString("resource.Category4")
        ButtonTool41.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        ButtonTool42.SharedProps.AppearancesSmall.Appearance = Appearance2
        ButtonTool42.SharedProps.Caption = resources.GetString("resource.Caption5")
        ButtonTool42.SharedProps.Category = resources.GetString("resource.Category5")
        ButtonTool42.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        ButtonTool43.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool43.SharedProps.Caption = resources.GetString("resource.Caption6")
        ButtonTool43.SharedProps.Category = resources.GetString("resource.Category6")
        ButtonTool43.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        ButtonTool44.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool44.SharedProps.Caption = resources.GetString("resource.Caption7")
        ButtonTool44.SharedProps.Category = resources.GetString("resource.Category7")
        ButtonTool44.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        ButtonTool45.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool45.SharedProps.Caption = resources.GetString("resource.Caption8")
        ButtonTool45.SharedProps.Category = resources.GetString("resource.Category8")
        ButtonTool45.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        ButtonTool46.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool46.SharedProps.Caption = resources.GetString("resource.Caption9")
        ButtonTool46.SharedProps.Category = resources.GetString("resource.Category9")
        ButtonTool46.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        ButtonTool47.SharedProps.Caption = resources.GetString("resource.Caption10")
        ButtonTool47.SharedProps.Category = resources.GetString("resource.Category10")
        ButtonTool47.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool47.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        PopupMenuTool13.SharedProps.Caption = resources.GetString("resource.Caption11")
        PopupMenuTool13.SharedProps.Category = resources.GetString("resource.Category11")
        ButtonTool52.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool52.SharedProps, "ButtonTool52.SharedProps")
        ButtonTool52.ForceApplyResources = "SharedProps"
        ButtonTool53.InstanceProps.IsFirstInGroup = True
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56})
        PopupMenuTool14.SharedProps.Caption = resources.GetString("resource.Caption12")
        PopupMenuTool14.SharedProps.Category = resources.GetString("resource.Category12")
        ButtonTool15.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool15.SharedProps")
        ButtonTool15.ForceApplyResources = "SharedProps"
        ButtonTool58.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool58.SharedProps, "ButtonTool58.SharedProps")
        ButtonTool58.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool59.SharedProps, "ButtonTool59.SharedProps")
        ButtonTool59.ForceApplyResources = "SharedProps"
        PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15, ButtonTool58, ButtonTool59, ButtonTool61})
        PopupMenuTool15.SharedProps.Caption = resources.GetString("resource.Caption13")
        PopupMenuTool15.SharedProps.Category = resources.GetString("resource.Category13")
        resources.ApplyResources(PopupMenuTool16.SharedProps, "PopupMenuTool16.SharedProps")
        PopupMenuTool16.ForceApplyResources = "SharedProps"
        StateButtonTool7.InstanceProps.IsFirstInGroup = True
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        StateButtonTool2.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.Button
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        StateButtonTool9.Checked = True
        StateButtonTool9.InstanceProps.IsFirstInGroup = True
        StateButtonTool9.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.Button
        resources.ApplyResources(StateButtonTool9.SharedProps, "StateButtonTool9.SharedProps")
        StateButtonTool9.ForceApplyResources = "SharedProps"
        StateButtonTool10.Checked = True
        StateButtonTool10.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.Button
        resources.ApplyResources(StateButtonTool10.SharedProps, "StateButtonTool10.SharedProps")
        StateButtonTool10.ForceApplyResources = "SharedProps"
        PopupMenuTool17.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool17.SharedProps, "PopupMenuTool17.SharedProps")
        PopupMenuTool17.ForceApplyResources = "SharedProps"
        ButtonTool66.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool66.SharedProps, "ButtonTool66.SharedProps")
        ButtonTool66.ForceApplyResources = "SharedProps"
        PopupMenuTool15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool62, ButtonTool63, ButtonTool64, PopupMenuTool16, StateButtonTool7, StateButtonTool1, StateButtonTool2, StateButtonTool9, StateButtonTool10, PopupMenuTool17, ButtonTool66})
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        ButtonTool65.SharedProps.AppearancesSmall.Appearance = Appearance7
        ButtonTool65.SharedProps.Caption = resources.GetString("resource.Caption14")
        ButtonTool65.SharedProps.Category = resources.GetString("resource.Category14")
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        ButtonTool67.SharedProps.AppearancesSmall.Appearance = Appearance8
        ButtonTool67.SharedProps.Caption = resources.GetString("resource.Caption15")
        ButtonTool67.SharedProps.Category = resources.GetString("resource.Category15")
        ButtonTool67.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        ButtonTool68.SharedProps.AppearancesSmall.Appearance = Appearance9
        ButtonTool68.SharedProps.Caption = resources.GetString("resource.Caption16")
        ButtonTool68.SharedProps.Category = resources.GetString("resource.Category16")
        ButtonTool68.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        ButtonTool69.SharedProps.AppearancesSmall.Appearance = Appearance10
        ButtonTool69.SharedProps.Caption = resources.GetString("resource.Caption17")
        ButtonTool69.SharedProps.Category = resources.GetString("resource.Category17")
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        ButtonTool70.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool70.SharedProps.Caption = resources.GetString("resource.Caption18")
        ButtonTool70.SharedProps.Category = resources.GetString("resource.Category18")
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        ButtonTool71.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool71.SharedProps.Caption = resources.GetString("resource.Caption19")
        ButtonTool71.SharedProps.Category = resources.GetString("resource.Category19")
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        ButtonTool72.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool72.SharedProps.Caption = resources.GetString("resource.Caption20")
        ButtonTool72.SharedProps.Category = resources.GetString("resource.Category20")
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        ButtonTool73.SharedProps.AppearancesSmall.Appearance = Appearance16
        ButtonTool73.SharedProps.Caption = resources.GetString("resource.Caption21")
        ButtonTool73.SharedProps.Category = resources.GetString("resource.Category21")
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        ButtonTool74.SharedProps.AppearancesSmall.Appearance = Appearance17
        ButtonTool74.SharedProps.Caption = resources.GetString("resource.Caption22")
        ButtonTool74.SharedProps.Category = resources.GetString("resource.Category22")
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        ButtonTool75.SharedProps.AppearancesSmall.Appearance = Appearance18
        ButtonTool75.SharedProps.Caption = resources.GetString("resource.Caption23")
        ButtonTool75.SharedProps.Category = resources.GetString("resource.Category23")
        ButtonTool75.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance19, "Appearance19")
        Appearance19.ForceApplyResources = "FontData|"
        ButtonTool76.SharedProps.AppearancesSmall.Appearance = Appearance19
        ButtonTool76.SharedProps.Caption = resources.GetString("resource.Caption24")
        ButtonTool76.SharedProps.Category = resources.GetString("resource.Category24")
        ButtonTool76.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        Appearance20.ForceApplyResources = "FontData|"
        ButtonTool77.SharedProps.AppearancesSmall.Appearance = Appearance20
        ButtonTool77.SharedProps.Caption = resources.GetString("resource.Caption25")
        ButtonTool77.SharedProps.Category = resources.GetString("resource.Category25")
        ButtonTool77.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        ButtonTool78.SharedProps.Caption = resources.GetString("resource.Caption26")
        ButtonTool78.SharedProps.Category = resources.GetString("resource.Category26")
        ButtonTool78.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool78.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        PopupMenuTool2.SharedProps.Caption = resources.GetString("resource.Caption27")
        PopupMenuTool2.SharedProps.Category = resources.GetString("resource.Category27")
        resources.ApplyResources(ButtonTool21.SharedProps, "ButtonTool21.SharedProps")
        ButtonTool21.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool99.SharedProps, "ButtonTool99.SharedProps")
        ButtonTool99.ForceApplyResources = "SharedProps"
        ButtonTool100.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool100.SharedProps, "ButtonTool100.SharedProps")
        ButtonTool100.ForceApplyResources = "SharedProps"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool21, ButtonTool99, ButtonTool100})
        ButtonTool31.SharedProps.Caption = resources.GetString("resource.Caption28")
        ButtonTool31.SharedProps.Category = resources.GetString("resource.Category28")
        ButtonTool31.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool29.SharedProps.AccessibleRole = System.Windows.Forms.AccessibleRole.PageTab
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance23, "Appearance23")
        Appearance23.ForceApplyResources = "FontData|"
        ButtonTool29.SharedProps.AppearancesSmall.Appearance = Appearance23
        ButtonTool29.SharedProps.Caption = resources.GetString("resource.Caption29")
        ButtonTool29.SharedProps.Category = resources.GetString("resource.Category29")
        ButtonTool30.SharedProps.Caption = resources.GetString("resource.Caption30")
        ButtonTool30.SharedProps.Category = resources.GetString("resource.Category30")
        ButtonTool30.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool30.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF4
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        Appearance26.ForceApplyResources = "FontData|"
        ButtonTool89.SharedProps.AppearancesSmall.Appearance = Appearance26
        ButtonTool89.SharedProps.Caption = resources.GetString("resource.Caption31")
        ButtonTool89.SharedProps.Category = resources.GetString("resource.Category31")
        ButtonTool89.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        ButtonTool87.SharedProps.Caption = resources.GetString("resource.Caption32")
        ButtonTool87.SharedProps.Category = resources.GetString("resource.Category32")
        ButtonTool87.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool87.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        StateButtonTool8.Checked = True
        StateButtonTool8.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.Button
        StateButtonTool8.SharedProps.Caption = resources.GetString("resource.Caption33")
        StateButtonTool8.SharedProps.Category = resources.GetString("resource.Category33")
        StateButtonTool8.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        StateButtonTool8.SharedProps.Visible = False
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        resources.ApplyResources(Appearance29, "Appearance29")
        Appearance29.ForceApplyResources = "FontData|"
        ButtonTool84.SharedProps.AppearancesSmall.Appearance = Appearance29
        ButtonTool84.SharedProps.Caption = resources.GetString("resource.Caption34")
        ButtonTool84.SharedProps.Category = resources.GetString("resource.Category34")
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
        resources.ApplyResources(Appearance30, "Appearance30")
        Appearance30.ForceApplyResources = "FontData|"
        ButtonTool85.SharedProps.AppearancesSmall.Appearance = Appearance30
        ButtonTool85.SharedProps.Caption = resources.GetString("resource.Caption35")
        ButtonTool85.SharedProps.Category = resources.GetString("resource.Category35")
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
        resources.ApplyResources(Appearance31, "Appearance31")
        Appearance31.ForceApplyResources = "FontData|"
        ButtonTool86.SharedProps.AppearancesSmall.Appearance = Appearance31
        ButtonTool86.SharedProps.Caption = resources.GetString("resource.Caption36")
        ButtonTool86.SharedProps.Category = resources.GetString("resource.Category36")
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
        resources.ApplyResources(Appearance32, "Appearance32")
        Appearance32.ForceApplyResources = "FontData|"
        ButtonTool39.SharedProps.AppearancesSmall.Appearance = Appearance32
        ButtonTool39.SharedProps.Caption = resources.GetString("resource.Caption37")
        ButtonTool39.SharedProps.Category = resources.GetString("resource.Category37")
        PopupMenuTool20.SharedProps.Caption = resources.GetString("resource.Caption38")
        PopupMenuTool20.SharedProps.Category = resources.GetString("resource.Category38")
        ButtonTool51.InstanceProps.IsFirstInGroup = True
        PopupMenuTool20.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool51, ButtonTool90, ButtonTool91, ButtonTool38})
        StateButtonTool11.Checked = True
        StateButtonTool11.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.Button
        StateButtonTool11.SharedProps.Caption = resources.GetString("resource.Caption39")
        StateButtonTool11.SharedProps.Category = resources.GetString("resource.Category39")
        StateButtonTool11.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool127.SharedProps.Caption = resources.GetString("resource.Caption40")
        ButtonTool127.SharedProps.Category = resources.GetString("resource.Category40")
        ButtonTool127.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        PopupMenuTool24.SharedProps.Caption = resources.GetString("resource.Caption41")
        PopupMenuTool24.SharedProps.Category = resources.GetString("resource.Category41")
        PopupMenuTool24.SharedProps.ShowInCustomizer = False
        resources.ApplyResources(ButtonTool128.SharedProps, "ButtonTool127.SharedProps")
        ButtonTool128.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool129.SharedProps, "ButtonTool128.SharedProps")
        ButtonTool129.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool130.SharedProps, "ButtonTool129.SharedProps")
        ButtonTool130.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool132.SharedProps, "ButtonTool130.SharedProps")
        ButtonTool132.ForceApplyResources = "SharedProps"
        PopupMenuTool24.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool128, ButtonTool129, ButtonTool130, ButtonTool132})
        ButtonTool133.SharedProps.Caption = resources.GetString("resource.Caption42")
        ButtonTool133.SharedProps.Category = resources.GetString("resource.Category42")
        ButtonTool133.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool134.SharedProps.Caption = resources.GetString("resource.Caption43")
        ButtonTool134.SharedProps.Category = resources.GetString("resource.Category43")
        ButtonTool134.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool135.SharedProps.Caption = resources.GetString("resource.Caption44")
        ButtonTool135.SharedProps.Category = resources.GetString("resource.Category44")
        ButtonTool135.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool136.SharedProps.Caption = resources.GetString("resource.Caption45")
        ButtonTool136.SharedProps.Category = resources.GetString("resource.Category45")
        ButtonTool136.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        PopupMenuTool25.SharedProps.Caption = resources.GetString("resource.Caption46")
        PopupMenuTool25.SharedProps.Category = resources.GetString("resource.Category46")
        PopupMenuTool25.SharedProps.ShowInCustomizer = False
        resources.ApplyResources(ButtonTool137.SharedProps, "ButtonTool137.SharedProps")
        ButtonTool137.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool20.SharedProps")
        ButtonTool20.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool21.SharedProps, "PopupMenuTool25.SharedProps")
        PopupMenuTool21.ForceApplyResources = "SharedProps"
        PopupMenuTool25.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool137, ButtonTool20, PopupMenuTool21})
        ButtonTool88.SharedProps.Caption = resources.GetString("resource.Caption47")
        ButtonTool88.SharedProps.Category = resources.GetString("resource.Category47")
        ButtonTool88.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        PopupMenuTool22.SharedProps.Caption = resources.GetString("resource.Caption48")
        PopupMenuTool22.SharedProps.ShowInCustomizer = False
        resources.ApplyResources(ButtonTool144.SharedProps, "ButtonTool144.SharedProps")
        ButtonTool144.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool145.SharedProps, "ButtonTool145.SharedProps")
        ButtonTool145.ForceApplyResources = "SharedProps"
        PopupMenuTool22.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool144, ButtonTool145})
        PopupMenuTool26.SharedProps.Caption = resources.GetString("resource.Caption49")
        PopupMenuTool26.SharedProps.Category = resources.GetString("resource.Category48")
        PopupMenuTool26.SharedProps.ShowInCustomizer = False
        ButtonTool154.InstanceProps.IsFirstInGroup = True
        PopupMenuTool26.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool152, ButtonTool153, ButtonTool154})
        PopupMenuTool34.SharedProps.Caption = resources.GetString("resource.Caption50")
        PopupMenuTool34.SharedProps.Category = resources.GetString("resource.Category49")
        PopupMenuTool34.SharedProps.ShowInCustomizer = False
        PopupMenuTool34.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool155, ButtonTool157, ButtonTool158, ButtonTool159})
        PopupMenuTool42.SharedProps.Caption = resources.GetString("resource.Caption51")
        PopupMenuTool42.SharedProps.Category = resources.GetString("resource.Category50")
        PopupMenuTool42.SharedProps.ShowInCustomizer = False
        ButtonTool162.InstanceProps.IsFirstInGroup = True
        PopupMenuTool42.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool160, ButtonTool161, ButtonTool162, ButtonTool163, ButtonTool164, ButtonTool165, ButtonTool166})
        PopupMenuTool43.SharedProps.Caption = resources.GetString("resource.Caption52")
        PopupMenuTool43.SharedProps.Category = resources.GetString("resource.Category51")
        PopupMenuTool43.SharedProps.ShowInCustomizer = False
        ButtonTool171.InstanceProps.IsFirstInGroup = True
        ButtonTool172.InstanceProps.IsFirstInGroup = True
        PopupMenuTool43.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool169, ButtonTool170, ButtonTool171, ButtonTool172, ButtonTool173, ButtonTool174, ButtonTool176})
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        resources.ApplyResources(Appearance42.FontData, "Appearance42.FontData")
        resources.ApplyResources(Appearance42, "Appearance42")
        Appearance42.ForceApplyResources = "FontData|"
        StateButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance42
        StateButtonTool12.SharedProps.Caption = resources.GetString("resource.Caption53")
        StateButtonTool12.SharedProps.Category = resources.GetString("resource.Category52")
        PopupMenuTool23.SharedProps.Caption = resources.GetString("resource.Caption54")
        PopupMenuTool23.SharedProps.Category = resources.GetString("resource.Category53")
        PopupMenuTool23.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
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
        PopupMenuTool23.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool233, ButtonTool234, ButtonTool235, ButtonTool236, ButtonTool237, ButtonTool238, ButtonTool239, ButtonTool240, ButtonTool241, ButtonTool242, ButtonTool243, ButtonTool244})
        ButtonTool193.SharedProps.Caption = resources.GetString("resource.Caption55")
        ButtonTool193.SharedProps.Category = resources.GetString("resource.Category54")
        ButtonTool193.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool194.SharedProps.Caption = resources.GetString("resource.Caption56")
        ButtonTool194.SharedProps.Category = resources.GetString("resource.Category55")
        ButtonTool194.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool195.SharedProps.Caption = resources.GetString("resource.Caption57")
        ButtonTool195.SharedProps.Category = resources.GetString("resource.Category56")
        ButtonTool195.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool196.SharedProps.Caption = resources.GetString("resource.Caption58")
        ButtonTool196.SharedProps.Category = resources.GetString("resource.Category57")
        ButtonTool196.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool197.SharedProps.Caption = resources.GetString("resource.Caption59")
        ButtonTool197.SharedProps.Category = resources.GetString("resource.Category58")
        ButtonTool197.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool199.SharedProps.Caption = resources.GetString("resource.Caption60")
        ButtonTool199.SharedProps.Category = resources.GetString("resource.Category59")
        ButtonTool199.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool200.SharedProps.Caption = resources.GetString("resource.Caption61")
        ButtonTool200.SharedProps.Category = resources.GetString("resource.Category60")
        ButtonTool200.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool201.SharedProps.Caption = resources.GetString("resource.Caption62")
        ButtonTool201.SharedProps.Category = resources.GetString("resource.Category61")
        ButtonTool201.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool202.SharedProps.Caption = resources.GetString("resource.Caption63")
        ButtonTool202.SharedProps.Category = resources.GetString("resource.Category62")
        ButtonTool202.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool203.SharedProps.Caption = resources.GetString("resource.Caption64")
        ButtonTool203.SharedProps.Category = resources.GetString("resource.Category63")
        ButtonTool203.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool204.SharedProps.Caption = resources.GetString("resource.Caption65")
        ButtonTool204.SharedProps.Category = resources.GetString("resource.Category64")
        ButtonTool204.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool205.SharedProps.Caption = resources.GetString("resource.Caption66")
        ButtonTool205.SharedProps.Category = resources.GetString("resource.Category65")
        ButtonTool205.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance35.Image = My.Resources.Resources.FieldNotVerified_256_16
        resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
        resources.ApplyResources(Appearance35, "Appearance35")
        Appearance35.ForceApplyResources = "FontData|"
        ButtonTool246.SharedProps.AppearancesSmall.Appearance = Appearance35
        resources.ApplyResources(ButtonTool246.SharedProps, "ButtonTool16.SharedProps")
        ButtonTool246.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F4
        ButtonTool246.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool18.SharedProps, "PopupMenuTool18.SharedProps")
        PopupMenuTool18.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool206, ButtonTool207})
        PopupMenuTool18.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool19.SharedProps, "ButtonTool19.SharedProps")
        ButtonTool19.ForceApplyResources = "SharedProps"
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        resources.ApplyResources(Appearance36.FontData, "Appearance36.FontData")
        resources.ApplyResources(Appearance36, "Appearance36")
        Appearance36.ForceApplyResources = "FontData|"
        ButtonTool23.SharedProps.AppearancesSmall.Appearance = Appearance36
        resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
        ButtonTool23.ForceApplyResources = "SharedProps"
        Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        resources.ApplyResources(Appearance37.FontData, "Appearance37.FontData")
        resources.ApplyResources(Appearance37, "Appearance37")
        Appearance37.ForceApplyResources = "FontData|"
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance37
        resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
        StateButtonTool4.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        StateButtonTool4.ForceApplyResources = "SharedProps"
        StateButtonTool5.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.Button
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        resources.ApplyResources(Appearance38.FontData, "Appearance38.FontData")
        resources.ApplyResources(Appearance38, "Appearance38")
        Appearance38.ForceApplyResources = "FontData|"
        StateButtonTool5.SharedProps.AppearancesSmall.Appearance = Appearance38
        resources.ApplyResources(StateButtonTool5.SharedProps, "StateButtonTool5.SharedProps")
        StateButtonTool5.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        StateButtonTool5.ForceApplyResources = "SharedProps"
        Me.utmVer.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool10, ButtonTool32, PopupMenuTool11, PopupMenuTool12, ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, PopupMenuTool13, PopupMenuTool14, PopupMenuTool15, ButtonTool65, ButtonTool67, ButtonTool68, ButtonTool69, ButtonTool70, ButtonTool71, ButtonTool72, ButtonTool73, ButtonTool74, ButtonTool75, ButtonTool76, ButtonTool77, ButtonTool78, PopupMenuTool2, ButtonTool31, ButtonTool29, ButtonTool30, ButtonTool89, ButtonTool87, StateButtonTool8, ButtonTool84, ButtonTool85, ButtonTool86, ButtonTool39, PopupMenuTool20, StateButtonTool11, ButtonTool127, PopupMenuTool24, ButtonTool133, ButtonTool134, ButtonTool135, ButtonTool136, PopupMenuTool25, ButtonTool88, PopupMenuTool22, PopupMenuTool26, PopupMenuTool34, PopupMenuTool42, PopupMenuTool43, StateButtonTool12, PopupMenuTool23, ButtonTool193, ButtonTool194, ButtonTool195, ButtonTool196, ButtonTool197, ButtonTool199, ButtonTool200, ButtonTool201, ButtonTool202, ButtonTool203, ButtonTool204, ButtonTool205, ButtonTool246, PopupMenuTool18, ButtonTool19, ButtonTool23, StateButtonTool4, StateButtonTool5})
        '
        'frmVerification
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
        Me.Name = "frmVerification"
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Form1_Fill_Panel.ResumeLayout(False)
        Me.CtlVerification1_Panel.ResumeLayout(False)
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dockVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WindowDockingArea1.ResumeLayout(False)
        Me.DockableWindow1.ResumeLayout(False)
        CType(Me.utmVer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
