<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerifyFolder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerifyFolder))
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Main")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Automatic Zoom", "")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Folder")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoTo")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenHelp")
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim PopupMenuTool17 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Zoom to")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Automatic Zoom", "")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim StateButtonTool14 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("DisplayColorImage", "")
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
        Dim PopupMenuTool18 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetFloatingWindows")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstFolder")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousFolder")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextFolder")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastFolder")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool19 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
        Dim ButtonTool89 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool91 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool93 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextNotVerifiedField")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool94 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetFloatingWindows")
        Dim PopupMenuTool20 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Viewer")
        Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
        Dim PopupMenuTool22 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ViewerDock")
        Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
        Dim ButtonTool101 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockLeft")
        Dim ButtonTool102 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockRight")
        Dim ButtonTool103 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockTop")
        Dim ButtonTool104 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockBottom")
        Dim PopupMenuTool21 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ViewerDock")
        Dim ButtonTool109 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockLeft")
        Dim ButtonTool110 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockRight")
        Dim ButtonTool111 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockTop")
        Dim ButtonTool112 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewerDockBottom")
        Dim ButtonTool113 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool114 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool115 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool34 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowScript")
        Dim ButtonTool123 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings...")
        Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("BatchContent", "")
        Dim ButtonTool116 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenHelp")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Automatic Zoom", "")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool23 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Document_Context")
        Dim ButtonTool128 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstDocument")
        Dim ButtonTool129 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastDocument")
        Dim ButtonTool125 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoTo")
        Dim ButtonTool124 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GoTo")
        Dim PopupMenuTool24 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page_Context")
        Dim ButtonTool126 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim ButtonTool127 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim ButtonTool79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim ButtonTool130 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings...")
        Dim PopupMenuTool16 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Zoom to")
        Dim ButtonTool189 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Top Left")
        Dim ButtonTool190 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Top Right")
        Dim ButtonTool191 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Bottom Left")
        Dim ButtonTool192 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Bottom Right")
        Dim ButtonTool193 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Top Left")
        Dim ButtonTool194 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Top Right")
        Dim ButtonTool195 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Bottom Left")
        Dim ButtonTool196 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Bottom Right")
        Dim ButtonTool197 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Top Left")
        Dim ButtonTool198 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Top Right")
        Dim ButtonTool199 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Bottom Left")
        Dim ButtonTool200 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Bottom Right")
        Dim ButtonTool201 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Top Left")
        Dim ButtonTool202 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Top Right")
        Dim ButtonTool203 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Bottom Left")
        Dim ButtonTool204 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page Bottom Right")
        Dim ButtonTool205 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Top Left")
        Dim ButtonTool206 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Top Right")
        Dim ButtonTool207 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Bottom Left")
        Dim ButtonTool208 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Current Page Bottom Right")
        Dim ButtonTool209 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Top Left")
        Dim ButtonTool210 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Top Right")
        Dim ButtonTool211 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Bottom Left")
        Dim ButtonTool212 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page Bottom Right")
        Dim StateButtonTool13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("DisplayColorImage", "")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetFieldToNotVerified")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowScript")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertAnnotation", "")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAnnotations", "")
        Dim Info1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Keyboard1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim KeyboardNumLock1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim KeyboardCaps1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Folder1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Document1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Page1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Invalid1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ugbBatchContent = New Infragistics.Win.Misc.UltraGroupBox()
        Me.BatchView1 = New Galtarix.Validation.BatchView()
        Me.CtlVerification1 = New Galtarix.Verification.ctlVerification()
        Me._frmValidateFolder_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.utmVal = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmValidateFolder_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmValidateFolder_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmValidateFolder_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.usbTestValidation = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ugbBatchContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugbBatchContent.SuspendLayout()
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ugbBatchContent)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CtlVerification1)
        Me.SplitContainer1.TabStop = False
        '
        'ugbBatchContent
        '
        Me.ugbBatchContent.Controls.Add(Me.BatchView1)
        resources.ApplyResources(Me.ugbBatchContent, "ugbBatchContent")
        Me.ugbBatchContent.Name = "ugbBatchContent"
        Me.ugbBatchContent.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'BatchView1
        '
        Me.BatchView1.AllowAdd = True
        Me.BatchView1.AllowBatchEditing = False
        Me.BatchView1.AllowCopyDocument = True
        Me.BatchView1.AllowCopyPage = True
        Me.BatchView1.AllowDelete = True
        Me.BatchView1.AllowDrag = False
        Me.BatchView1.AllowMoveDocument = True
        Me.BatchView1.AllowMoveFolder = True
        Me.BatchView1.AllowMovePage = True
        Me.BatchView1.AllowMultiSelect = False
        Me.BatchView1.AllowRenameFolder = True
        Me.BatchView1.AllowSorting = False
        Me.BatchView1.ColumnCount = 1
        Me.BatchView1.DisplayBatchNode = True
        Me.BatchView1.DisplayColumnHeaders = False
        Me.BatchView1.DisplayPages = True
        Me.BatchView1.DisplayRowNumbers = False
        Me.BatchView1.DisplayScriptErrorMessages = True
        resources.ApplyResources(Me.BatchView1, "BatchView1")
        Me.BatchView1.HeaderText = Nothing
        Me.BatchView1.MaxRetrySeconds = 0
        Me.BatchView1.MilliSecondsBetweenTries = 0
        Me.BatchView1.Name = "BatchView1"
        Me.BatchView1.RotateImagesOnDisk = False
        Me.BatchView1.ScriptEventsEnabled = True
        Me.BatchView1.SelectFirstDocumentOnFolderChange = True
        Me.BatchView1.SelectFirstPageOnDocumentChange = True
        Me.BatchView1.StateMode = Galtarix.Validation.BatchView.Mode.modValidation
        Me.BatchView1.SupportHighAvailability = False
        Me.BatchView1.SupportMultiPageTif = True
        Me.BatchView1.TabStop = False
        Me.BatchView1.ViewMode = Galtarix.Validation.ViewMode.modeListView
        '
        'CtlVerification1
        '
        Me.CtlVerification1.AutomaticFocus = True
        Me.CtlVerification1.DefaultLeftMouseAction = Global.Galtarix.Verification.VerificationUserSettings.eLeftMouseAction.LeftMouseActionZoom
        resources.ApplyResources(Me.CtlVerification1, "CtlVerification1")
        Me.CtlVerification1.InsertMode = True
        Me.CtlVerification1.Modified = False
        Me.CtlVerification1.Name = "CtlVerification1"
        Me.CtlVerification1.ShowColorImage = True
        Me.CtlVerification1.TextColorNotVerified = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.CtlVerification1.TextColorVerified = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.CtlVerification1.ViewerHighlightColorNotVerified = CType(8290044, UInteger)
        Me.CtlVerification1.ViewerHighlightColorVerified = CType(11131800, UInteger)
        Me.CtlVerification1.ViewerWidth = 400
        Me.CtlVerification1.ViewerWindowState = System.Windows.Forms.FormWindowState.Normal
        '
        '_frmValidateFolder_Toolbars_Dock_Area_Left
        '
        Me._frmValidateFolder_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidateFolder_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidateFolder_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmValidateFolder_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidateFolder_Toolbars_Dock_Area_Left, "_frmValidateFolder_Toolbars_Dock_Area_Left")
        Me._frmValidateFolder_Toolbars_Dock_Area_Left.Name = "_frmValidateFolder_Toolbars_Dock_Area_Left"
        Me._frmValidateFolder_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmVal
        '
        'utmVal
        '
        Me.utmVal.DesignerFlags = 1
        Me.utmVal.DockWithinContainer = Me
        Me.utmVal.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.utmVal.ShowFullMenusDelay = 500
        Me.utmVal.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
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
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7, PopupMenuTool8, PopupMenuTool9})
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        ButtonTool11.InstanceProps.IsFirstInGroup = True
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
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        ButtonTool19.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool19.SharedProps, "ButtonTool19.SharedProps")
        ButtonTool19.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool20.SharedProps")
        ButtonTool20.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool21.SharedProps, "ButtonTool21.SharedProps")
        ButtonTool21.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool22.SharedProps, "ButtonTool22.SharedProps")
        ButtonTool22.ForceApplyResources = "SharedProps"
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        ButtonTool23.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
        ButtonTool23.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool24.SharedProps, "ButtonTool24.SharedProps")
        ButtonTool24.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        StateButtonTool2.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        ButtonTool8.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        StateButtonTool8.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool8.SharedProps, "StateButtonTool8.SharedProps")
        StateButtonTool8.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool3, ButtonTool23, ButtonTool24, ButtonTool4, StateButtonTool2, ButtonTool8, ButtonTool9, ButtonTool10, StateButtonTool8})
        resources.ApplyResources(UltraToolbar2, "UltraToolbar2")
        Me.utmVal.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        PopupMenuTool2.SharedProps.Caption = resources.GetString("resource.Caption")
        PopupMenuTool2.SharedProps.Category = resources.GetString("resource.Category")
        ButtonTool28.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool28.SharedProps")
        ButtonTool28.ForceApplyResources = "SharedProps"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool28})
        PopupMenuTool10.SharedProps.Caption = resources.GetString("resource.Caption1")
        PopupMenuTool10.SharedProps.Category = resources.GetString("resource.Category1")
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32})
        PopupMenuTool11.SharedProps.Caption = resources.GetString("resource.Caption2")
        PopupMenuTool11.SharedProps.Category = resources.GetString("resource.Category2")
        resources.ApplyResources(ButtonTool37.SharedProps, "ButtonTool48.SharedProps")
        ButtonTool37.ForceApplyResources = "SharedProps"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36, ButtonTool37})
        PopupMenuTool12.SharedProps.Caption = resources.GetString("resource.Caption3")
        PopupMenuTool12.SharedProps.Category = resources.GetString("resource.Category3")
        ButtonTool38.InstanceProps.IsFirstInGroup = True
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool41})
        PopupMenuTool13.SharedProps.Caption = resources.GetString("resource.Caption4")
        PopupMenuTool13.SharedProps.Category = resources.GetString("resource.Category4")
        resources.ApplyResources(ButtonTool42.SharedProps, "ButtonTool56.SharedProps")
        ButtonTool42.ForceApplyResources = "SharedProps"
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool42})
        PopupMenuTool14.SharedProps.Caption = resources.GetString("resource.Caption5")
        PopupMenuTool14.SharedProps.Category = resources.GetString("resource.Category5")
        resources.ApplyResources(PopupMenuTool17.SharedProps, "PopupMenuTool17.SharedProps")
        PopupMenuTool17.ForceApplyResources = "SharedProps"
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool4.ForceApplyResources = "SharedProps"
        StateButtonTool3.Checked = True
        StateButtonTool3.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool3.ForceApplyResources = "SharedProps"
        StateButtonTool14.Checked = True
        StateButtonTool14.InstanceProps.IsFirstInGroup = True
        StateButtonTool14.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        resources.ApplyResources(StateButtonTool14.SharedProps, "StateButtonTool14.SharedProps")
        StateButtonTool14.ForceApplyResources = "SharedProps"
        StateButtonTool6.Checked = True
        StateButtonTool6.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        resources.ApplyResources(StateButtonTool6.SharedProps, "StateButtonTool6.SharedProps")
        StateButtonTool6.ForceApplyResources = "SharedProps"
        PopupMenuTool18.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool18.SharedProps, "PopupMenuTool18.SharedProps")
        PopupMenuTool18.ForceApplyResources = "SharedProps"
        ButtonTool60.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool60.SharedProps, "ButtonTool60.SharedProps")
        ButtonTool60.ForceApplyResources = "SharedProps"
        PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool43, ButtonTool44, ButtonTool45, PopupMenuTool17, StateButtonTool1, StateButtonTool4, StateButtonTool3, StateButtonTool14, StateButtonTool6, PopupMenuTool18, ButtonTool60})
        ButtonTool46.SharedProps.Caption = resources.GetString("resource.Caption6")
        ButtonTool46.SharedProps.Category = resources.GetString("resource.Category6")
        Appearance3.Image = My.Resources.Resources.Folder_First_16
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        ButtonTool47.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool47.SharedProps.Caption = resources.GetString("resource.Caption7")
        ButtonTool47.SharedProps.Category = resources.GetString("resource.Category7")
        Appearance4.Image = My.Resources.Resources.Folder_Previous_16
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        ButtonTool48.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool48.SharedProps.Caption = resources.GetString("resource.Caption8")
        ButtonTool48.SharedProps.Category = resources.GetString("resource.Category8")
        Appearance5.Image = My.Resources.Resources.Folder_Next_16
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        ButtonTool49.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool49.SharedProps.Caption = resources.GetString("resource.Caption9")
        ButtonTool49.SharedProps.Category = resources.GetString("resource.Category9")
        Appearance6.Image = My.Resources.Resources.Folder_Last_16
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        ButtonTool50.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool50.SharedProps.Caption = resources.GetString("resource.Caption10")
        ButtonTool50.SharedProps.Category = resources.GetString("resource.Category10")
        Appearance9.Image = My.Resources.Resources.AscentDocFirst_16_256
        resources.ApplyResources(Appearance9, "Appearance9")
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        Appearance9.ForceApplyResources = "|FontData"
        ButtonTool51.SharedProps.AppearancesSmall.Appearance = Appearance9
        ButtonTool51.SharedProps.Caption = resources.GetString("resource.Caption11")
        ButtonTool51.SharedProps.Category = resources.GetString("resource.Category11")
        ButtonTool51.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Appearance10.Image = My.Resources.Resources.AscentDocPrevious_16_256
        resources.ApplyResources(Appearance10, "Appearance10")
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        Appearance10.ForceApplyResources = "|FontData"
        ButtonTool52.SharedProps.AppearancesSmall.Appearance = Appearance10
        ButtonTool52.SharedProps.Caption = resources.GetString("resource.Caption12")
        ButtonTool52.SharedProps.Category = resources.GetString("resource.Category12")
        ButtonTool52.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
        Appearance11.Image = My.Resources.Resources.AscentDocNext_16_256
        resources.ApplyResources(Appearance11, "Appearance11")
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        Appearance11.ForceApplyResources = "|FontData"
        ButtonTool53.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool53.SharedProps.Caption = resources.GetString("resource.Caption13")
        ButtonTool53.SharedProps.Category = resources.GetString("resource.Category13")
        ButtonTool53.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Appearance12.Image = My.Resources.Resources.AscentDocLast_16_256
        resources.ApplyResources(Appearance12, "Appearance12")
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        Appearance12.ForceApplyResources = "|FontData"
        ButtonTool54.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool54.SharedProps.Caption = resources.GetString("resource.Caption14")
        ButtonTool54.SharedProps.Category = resources.GetString("resource.Category14")
        ButtonTool54.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        Appearance13.Image = My.Resources.Resources.PageFirst1_16_256
        resources.ApplyResources(Appearance13, "Appearance13")
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        Appearance13.ForceApplyResources = "|FontData"
        ButtonTool55.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool55.SharedProps.Caption = resources.GetString("resource.Caption15")
        ButtonTool55.SharedProps.Category = resources.GetString("resource.Category15")
        Appearance14.Image = My.Resources.Resources.PagePrevious_16_256
        resources.ApplyResources(Appearance14, "Appearance14")
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        Appearance14.ForceApplyResources = "|FontData"
        ButtonTool56.SharedProps.AppearancesSmall.Appearance = Appearance14
        ButtonTool56.SharedProps.Caption = resources.GetString("resource.Caption16")
        ButtonTool56.SharedProps.Category = resources.GetString("resource.Category16")
        ButtonTool56.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB
        Appearance15.Image = My.Resources.Resources.PageNext_16_256
        resources.ApplyResources(Appearance15, "Appearance15")
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        Appearance15.ForceApplyResources = "|FontData"
        ButtonTool57.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool57.SharedProps.Caption = resources.GetString("resource.Caption17")
        ButtonTool57.SharedProps.Category = resources.GetString("resource.Category17")
        ButtonTool57.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Appearance16.Image = My.Resources.Resources.PageLast1_16_256
        resources.ApplyResources(Appearance16, "Appearance16")
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        Appearance16.ForceApplyResources = "|FontData"
        ButtonTool58.SharedProps.AppearancesSmall.Appearance = Appearance16
        ButtonTool58.SharedProps.Caption = resources.GetString("resource.Caption18")
        ButtonTool58.SharedProps.Category = resources.GetString("resource.Category18")
        PopupMenuTool19.SharedProps.Caption = resources.GetString("resource.Caption19")
        PopupMenuTool19.SharedProps.Category = resources.GetString("resource.Category19")
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        ButtonTool59.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool62.SharedProps, "ButtonTool89.SharedProps")
        ButtonTool62.ForceApplyResources = "SharedProps"
        PopupMenuTool19.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool59, ButtonTool61, ButtonTool62})
        Appearance23.Image = My.Resources.Resources.FieldBlue1Next_Violet_16_256
        resources.ApplyResources(Appearance23, "Appearance23")
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        Appearance23.ForceApplyResources = "|FontData"
        ButtonTool89.SharedProps.AppearancesSmall.Appearance = Appearance23
        ButtonTool89.SharedProps.Caption = resources.GetString("resource.Caption20")
        ButtonTool89.SharedProps.Category = resources.GetString("resource.Category20")
        Appearance24.Image = My.Resources.Resources.FieldBlue1Previous_Violet_16_256
        resources.ApplyResources(Appearance24, "Appearance24")
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        Appearance24.ForceApplyResources = "|FontData"
        ButtonTool91.SharedProps.AppearancesSmall.Appearance = Appearance24
        ButtonTool91.SharedProps.Caption = resources.GetString("resource.Caption21")
        ButtonTool91.SharedProps.Category = resources.GetString("resource.Category21")
        Appearance25.Image = My.Resources.Resources.NextInvalidField_16
        resources.ApplyResources(Appearance25, "Appearance25")
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        Appearance25.ForceApplyResources = "|FontData"
        ButtonTool93.SharedProps.AppearancesSmall.Appearance = Appearance25
        ButtonTool93.SharedProps.Caption = resources.GetString("resource.Caption22")
        ButtonTool93.SharedProps.Category = resources.GetString("resource.Category22")
        ButtonTool93.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        ButtonTool94.SharedProps.Caption = resources.GetString("resource.Caption23")
        ButtonTool94.SharedProps.Category = resources.GetString("resource.Category23")
        PopupMenuTool20.SharedProps.Caption = resources.GetString("resource.Caption24")
        PopupMenuTool20.SharedProps.Category = resources.GetString("resource.Category24")
        resources.ApplyResources(ButtonTool99.SharedProps, "ButtonTool99.SharedProps")
        ButtonTool99.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool22.SharedProps, "PopupMenuTool22.SharedProps")
        PopupMenuTool22.ForceApplyResources = "SharedProps"
        PopupMenuTool20.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool99, ButtonTool6, PopupMenuTool22})
        ButtonTool100.SharedProps.Caption = resources.GetString("resource.Caption25")
        ButtonTool100.SharedProps.Category = resources.GetString("resource.Category25")
        ButtonTool101.SharedProps.Caption = resources.GetString("resource.Caption26")
        ButtonTool101.SharedProps.Category = resources.GetString("resource.Category26")
        ButtonTool102.SharedProps.Caption = resources.GetString("resource.Caption27")
        ButtonTool102.SharedProps.Category = resources.GetString("resource.Category27")
        ButtonTool103.SharedProps.Caption = resources.GetString("resource.Caption28")
        ButtonTool103.SharedProps.Category = resources.GetString("resource.Category28")
        ButtonTool104.SharedProps.Caption = resources.GetString("resource.Caption29")
        ButtonTool104.SharedProps.Category = resources.GetString("resource.Category29")
        PopupMenuTool21.SharedProps.Caption = resources.GetString("resource.Caption30")
        PopupMenuTool21.SharedProps.Category = resources.GetString("resource.Category30")
        resources.ApplyResources(ButtonTool109.SharedProps, "ButtonTool109.SharedProps")
        ButtonTool109.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool110.SharedProps, "ButtonTool110.SharedProps")
        ButtonTool110.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool111.SharedProps, "ButtonTool111.SharedProps")
        ButtonTool111.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool112.SharedProps, "ButtonTool112.SharedProps")
        ButtonTool112.ForceApplyResources = "SharedProps"
        PopupMenuTool21.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool109, ButtonTool110, ButtonTool111, ButtonTool112})
        Appearance28.Image = My.Resources.Resources.ZoomIn
        resources.ApplyResources(Appearance28, "Appearance28")
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        Appearance28.ForceApplyResources = "|FontData"
        ButtonTool113.SharedProps.AppearancesSmall.Appearance = Appearance28
        ButtonTool113.SharedProps.Caption = resources.GetString("resource.Caption31")
        ButtonTool113.SharedProps.Category = resources.GetString("resource.Category31")
        Appearance29.Image = My.Resources.Resources.ZoomOut
        resources.ApplyResources(Appearance29, "Appearance29")
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        Appearance29.ForceApplyResources = "|FontData"
        ButtonTool114.SharedProps.AppearancesSmall.Appearance = Appearance29
        ButtonTool114.SharedProps.Caption = resources.GetString("resource.Caption32")
        ButtonTool114.SharedProps.Category = resources.GetString("resource.Category32")
        Appearance30.Image = My.Resources.Resources.ZoomBestFit_16
        resources.ApplyResources(Appearance30, "Appearance30")
        resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
        Appearance30.ForceApplyResources = "|FontData"
        ButtonTool115.SharedProps.AppearancesSmall.Appearance = Appearance30
        ButtonTool115.SharedProps.Caption = resources.GetString("resource.Caption33")
        ButtonTool115.SharedProps.Category = resources.GetString("resource.Category33")
        PopupMenuTool34.SharedProps.Caption = resources.GetString("resource.Caption34")
        PopupMenuTool34.SharedProps.Category = resources.GetString("resource.Category34")
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool123.SharedProps, "ButtonTool123.SharedProps")
        ButtonTool123.ForceApplyResources = "SharedProps"
        PopupMenuTool34.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool123})
        StateButtonTool9.Checked = True
        StateButtonTool9.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        StateButtonTool9.SharedProps.Caption = resources.GetString("resource.Caption35")
        StateButtonTool9.SharedProps.Category = resources.GetString("resource.Category35")
        Appearance33.Image = My.Resources.Resources.Help_16_256
        resources.ApplyResources(Appearance33, "Appearance33")
        resources.ApplyResources(Appearance33.FontData, "Appearance33.FontData")
        Appearance33.ForceApplyResources = "|FontData"
        ButtonTool116.SharedProps.AppearancesSmall.Appearance = Appearance33
        ButtonTool116.SharedProps.Caption = resources.GetString("resource.Caption36")
        ButtonTool116.SharedProps.Category = resources.GetString("resource.Category36")
        ButtonTool116.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        Appearance34.Image = My.Resources.Resources.zoom_on_rectangle
        resources.ApplyResources(Appearance34, "Appearance34")
        resources.ApplyResources(Appearance34.FontData, "Appearance34.FontData")
        Appearance34.ForceApplyResources = "|FontData"
        StateButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance34
        StateButtonTool10.SharedProps.Caption = resources.GetString("resource.Caption37")
        StateButtonTool10.SharedProps.Category = resources.GetString("resource.Category37")
        PopupMenuTool23.SharedProps.Caption = resources.GetString("resource.Caption38")
        PopupMenuTool23.SharedProps.Category = resources.GetString("resource.Category38")
        PopupMenuTool23.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool128, ButtonTool129, ButtonTool77, ButtonTool76, ButtonTool125})
        ButtonTool124.SharedProps.Caption = resources.GetString("resource.Caption39")
        ButtonTool124.SharedProps.Category = resources.GetString("resource.Category39")
        ButtonTool124.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        PopupMenuTool24.SharedProps.Caption = resources.GetString("resource.Caption40")
        PopupMenuTool24.SharedProps.Category = resources.GetString("resource.Category40")
        ButtonTool126.InstanceProps.IsFirstInGroup = True
        PopupMenuTool24.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool126, ButtonTool127, ButtonTool79, ButtonTool78})
        ButtonTool130.SharedProps.Caption = resources.GetString("resource.Caption41")
        ButtonTool130.SharedProps.Category = resources.GetString("resource.Category41")
        PopupMenuTool16.SharedProps.Caption = resources.GetString("resource.Caption42")
        PopupMenuTool16.SharedProps.Category = resources.GetString("resource.Category42")
        resources.ApplyResources(ButtonTool189.SharedProps, "ButtonTool189.SharedProps")
        ButtonTool189.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool190.SharedProps, "ButtonTool190.SharedProps")
        ButtonTool190.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool191.SharedProps, "ButtonTool191.SharedProps")
        ButtonTool191.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool192.SharedProps, "ButtonTool192.SharedProps")
        ButtonTool192.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool193.SharedProps, "ButtonTool193.SharedProps")
        ButtonTool193.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool194.SharedProps, "ButtonTool194.SharedProps")
        ButtonTool194.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool195.SharedProps, "ButtonTool195.SharedProps")
        ButtonTool195.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool196.SharedProps, "ButtonTool196.SharedProps")
        ButtonTool196.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool197.SharedProps, "ButtonTool197.SharedProps")
        ButtonTool197.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool198.SharedProps, "ButtonTool198.SharedProps")
        ButtonTool198.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool199.SharedProps, "ButtonTool199.SharedProps")
        ButtonTool199.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool200.SharedProps, "ButtonTool200.SharedProps")
        ButtonTool200.ForceApplyResources = "SharedProps"
        PopupMenuTool16.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool189, ButtonTool190, ButtonTool191, ButtonTool192, ButtonTool193, ButtonTool194, ButtonTool195, ButtonTool196, ButtonTool197, ButtonTool198, ButtonTool199, ButtonTool200})
        ButtonTool201.SharedProps.Caption = resources.GetString("resource.Caption43")
        ButtonTool202.SharedProps.Caption = resources.GetString("resource.Caption44")
        ButtonTool203.SharedProps.Caption = resources.GetString("resource.Caption45")
        ButtonTool204.SharedProps.Caption = resources.GetString("resource.Caption46")
        ButtonTool205.SharedProps.Caption = resources.GetString("resource.Caption47")
        ButtonTool206.SharedProps.Caption = resources.GetString("resource.Caption48")
        ButtonTool207.SharedProps.Caption = resources.GetString("resource.Caption49")
        ButtonTool208.SharedProps.Caption = resources.GetString("resource.Caption50")
        ButtonTool209.SharedProps.Caption = resources.GetString("resource.Caption51")
        ButtonTool210.SharedProps.Caption = resources.GetString("resource.Caption52")
        ButtonTool211.SharedProps.Caption = resources.GetString("resource.Caption53")
        ButtonTool212.SharedProps.Caption = resources.GetString("resource.Caption54")
        StateButtonTool13.Checked = True
        StateButtonTool13.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        resources.ApplyResources(StateButtonTool13.SharedProps, "StateButtonTool13.SharedProps")
        StateButtonTool13.ForceApplyResources = "SharedProps"
        Appearance26.Image = My.Resources.Resources.FieldNotVerified_256_16
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        Appearance26.ForceApplyResources = "FontData|"
        ButtonTool2.SharedProps.AppearancesSmall.Appearance = Appearance26
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F4
        ButtonTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance27, "Appearance27")
        Appearance27.ForceApplyResources = "FontData|"
        ButtonTool25.SharedProps.AppearancesSmall.Appearance = Appearance27
        resources.ApplyResources(ButtonTool25.SharedProps, "ButtonTool25.SharedProps")
        ButtonTool25.ForceApplyResources = "SharedProps"
        Appearance31.Image = My.Resources.Resources.Sticky_Note_Add
        resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
        resources.ApplyResources(Appearance31, "Appearance31")
        Appearance31.ForceApplyResources = "FontData|"
        StateButtonTool5.SharedProps.AppearancesSmall.Appearance = Appearance31
        resources.ApplyResources(StateButtonTool5.SharedProps, "StateButtonTool5.SharedProps")
        StateButtonTool5.ForceApplyResources = "SharedProps"
        StateButtonTool7.Checked = True
        StateButtonTool7.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayToolImage
        resources.ApplyResources(StateButtonTool7.SharedProps, "StateButtonTool7.SharedProps")
        StateButtonTool7.ForceApplyResources = "SharedProps"
        Me.utmVal.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, PopupMenuTool10, PopupMenuTool11, PopupMenuTool12, PopupMenuTool13, PopupMenuTool14, ButtonTool46, ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, ButtonTool57, ButtonTool58, PopupMenuTool19, ButtonTool89, ButtonTool91, ButtonTool93, ButtonTool94, PopupMenuTool20, ButtonTool100, ButtonTool101, ButtonTool102, ButtonTool103, ButtonTool104, PopupMenuTool21, ButtonTool113, ButtonTool114, ButtonTool115, PopupMenuTool34, StateButtonTool9, ButtonTool116, StateButtonTool10, PopupMenuTool23, ButtonTool124, PopupMenuTool24, ButtonTool130, PopupMenuTool16, ButtonTool201, ButtonTool202, ButtonTool203, ButtonTool204, ButtonTool205, ButtonTool206, ButtonTool207, ButtonTool208, ButtonTool209, ButtonTool210, ButtonTool211, ButtonTool212, StateButtonTool13, ButtonTool2, ButtonTool5, ButtonTool25, StateButtonTool5, StateButtonTool7})
        '
        '_frmValidateFolder_Toolbars_Dock_Area_Right
        '
        Me._frmValidateFolder_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidateFolder_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidateFolder_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmValidateFolder_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidateFolder_Toolbars_Dock_Area_Right, "_frmValidateFolder_Toolbars_Dock_Area_Right")
        Me._frmValidateFolder_Toolbars_Dock_Area_Right.Name = "_frmValidateFolder_Toolbars_Dock_Area_Right"
        Me._frmValidateFolder_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmVal
        '
        '_frmValidateFolder_Toolbars_Dock_Area_Top
        '
        Me._frmValidateFolder_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidateFolder_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidateFolder_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmValidateFolder_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidateFolder_Toolbars_Dock_Area_Top, "_frmValidateFolder_Toolbars_Dock_Area_Top")
        Me._frmValidateFolder_Toolbars_Dock_Area_Top.Name = "_frmValidateFolder_Toolbars_Dock_Area_Top"
        Me._frmValidateFolder_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmVal
        '
        '_frmValidateFolder_Toolbars_Dock_Area_Bottom
        '
        Me._frmValidateFolder_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidateFolder_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidateFolder_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmValidateFolder_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidateFolder_Toolbars_Dock_Area_Bottom, "_frmValidateFolder_Toolbars_Dock_Area_Bottom")
        Me._frmValidateFolder_Toolbars_Dock_Area_Bottom.Name = "_frmValidateFolder_Toolbars_Dock_Area_Bottom"
        Me._frmValidateFolder_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmVal
        '
        'usbTestValidation
        '
        resources.ApplyResources(Me.usbTestValidation, "usbTestValidation")
        Me.usbTestValidation.Name = "usbTestValidation"
        Info1.Key = "Info"
        Info1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        Info1.Width = 300
        Keyboard1.Key = "Keyboard"
        Keyboard1.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.Text
        Keyboard1.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
        Keyboard1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        Keyboard1.Width = 35
        KeyboardNumLock1.Key = "KeyboardNumLock"
        KeyboardNumLock1.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.Text
        KeyboardNumLock1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        KeyboardNumLock1.Width = 35
        KeyboardCaps1.Key = "KeyboardCaps"
        KeyboardCaps1.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.Text
        KeyboardCaps1.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.CapsLock
        KeyboardCaps1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        KeyboardCaps1.Width = 40
        Folder1.Key = "Folder"
        Document1.Key = "Document"
        Page1.Key = "Page"
        Page1.Width = 150
        Invalid1.Key = "Invalid"
        Invalid1.Width = 120
        Me.usbTestValidation.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {Info1, Keyboard1, KeyboardNumLock1, KeyboardCaps1, Folder1, Document1, Page1, Invalid1})
        '
        'frmVerifyFolder
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me._frmValidateFolder_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmValidateFolder_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmValidateFolder_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmValidateFolder_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.usbTestValidation)
        Me.KeyPreview = True
        Me.Name = "frmVerifyFolder"
        Me.ShowInTaskbar = False
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ugbBatchContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugbBatchContent.ResumeLayout(False)
        CType(Me.utmVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents utmVal As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmValidateFolder_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidateFolder_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidateFolder_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidateFolder_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ugbBatchContent As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CtlVerification1 As Galtarix.Verification.ctlVerification
    Friend WithEvents BatchView1 As Galtarix.Validation.BatchView
    Friend WithEvents usbTestValidation As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
End Class
