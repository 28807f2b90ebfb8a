Partial Class frmScript
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents utmMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmScript_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmScript_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmScript_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmScript_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents AxBasicIdeCtl1 As Galtarix.WinWrapBasic.AxBasicIdeCtl
    Friend WithEvents _frmScript_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScript))
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("TabWidth")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Debug")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintSetup")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseWindow")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintSetup")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Font")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseWindow")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectAll")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Indent")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Outdent")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabAsSpaces", "")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Find")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Replace")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Again")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompleteWord")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ParameterInfo")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("UserDialog")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("References")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectAll")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Indent")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Outdent")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Find")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Replace")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Again")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompleteWord")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ParameterInfo")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("UserDialog")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("References")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Debug")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StepInto")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StepOver")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StepOut")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SteptoCursor")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ToggleBreak")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllBreaks")
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("QuickWatch")
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddWatch")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Browse")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetNextStatement")
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowNextStatement")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StepInto")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StepOver")
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StepOut")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SteptoCursor")
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ToggleBreak")
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllBreaks")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("QuickWatch")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddWatch")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Browse")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetNextStatement")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowNextStatement")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditorHelp")
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LanguageHelp")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScriptDocumentation")
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ApiDocumentation")
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TopicSearch")
        Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditorHelp")
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LanguageHelp")
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TopicSearch")
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Immediate", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Watch", "")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Stack", "")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Loaded", "")
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Toolbar", "")
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Statusbar", "")
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("EditButtons", "")
        Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlwaysSplit", "")
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Font")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TabWidth")
        Dim StateButtonTool10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Immediate", "")
        Dim StateButtonTool11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Watch", "")
        Dim StateButtonTool12 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Stack", "")
        Dim StateButtonTool13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Loaded", "")
        Dim StateButtonTool14 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Toolbar", "")
        Dim StateButtonTool15 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Statusbar", "")
        Dim StateButtonTool16 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("EditButtons", "")
        Dim StateButtonTool17 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlwaysSplit", "")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TabWidth")
        Dim StateButtonTool18 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth1", "TabWidth")
        Dim StateButtonTool19 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth2", "TabWidth")
        Dim StateButtonTool20 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth3", "TabWidth")
        Dim StateButtonTool21 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth4", "TabWidth")
        Dim StateButtonTool22 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth5", "TabWidth")
        Dim StateButtonTool23 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth6", "TabWidth")
        Dim StateButtonTool24 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth7", "TabWidth")
        Dim StateButtonTool25 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth8", "TabWidth")
        Dim StateButtonTool26 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth1", "TabWidth")
        Dim StateButtonTool27 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth2", "TabWidth")
        Dim StateButtonTool28 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth3", "TabWidth")
        Dim StateButtonTool29 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth4", "TabWidth")
        Dim StateButtonTool30 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth5", "TabWidth")
        Dim StateButtonTool31 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth6", "TabWidth")
        Dim StateButtonTool32 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth7", "TabWidth")
        Dim StateButtonTool33 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabWidth8", "TabWidth")
        Dim StateButtonTool34 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TabAsSpaces", "")
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScriptDocumentation")
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ApiDocumentation")
        Me.frmScript_Fill_Panel = New System.Windows.Forms.Panel
        Me.AxBasicIdeCtl1 = New Galtarix.WinWrapBasic.AxBasicIdeCtl
        Me._frmScript_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmScript_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmScript_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmScript_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.frmScript_Fill_Panel.SuspendLayout()
        CType(Me.AxBasicIdeCtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmScript_Fill_Panel
        '
        Me.frmScript_Fill_Panel.Controls.Add(Me.AxBasicIdeCtl1)
        Me.frmScript_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmScript_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmScript_Fill_Panel.Location = New System.Drawing.Point(0, 25)
        Me.frmScript_Fill_Panel.Name = "frmScript_Fill_Panel"
        Me.frmScript_Fill_Panel.Size = New System.Drawing.Size(490, 389)
        Me.frmScript_Fill_Panel.TabIndex = 0
        '
        'AxBasicIdeCtl1
        '
        Me.AxBasicIdeCtl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxBasicIdeCtl1.Location = New System.Drawing.Point(0, 0)
        Me.AxBasicIdeCtl1.Name = "AxBasicIdeCtl1"
        Me.AxBasicIdeCtl1.OcxState = CType(resources.GetObject("AxBasicIdeCtl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxBasicIdeCtl1.Size = New System.Drawing.Size(490, 389)
        Me.AxBasicIdeCtl1.TabIndex = 0
        '
        '_frmScript_Toolbars_Dock_Area_Left
        '
        Me._frmScript_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmScript_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmScript_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmScript_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmScript_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 25)
        Me._frmScript_Toolbars_Dock_Area_Left.Name = "_frmScript_Toolbars_Dock_Area_Left"
        Me._frmScript_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 389)
        Me._frmScript_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmMain
        '
        'utmMain
        '
        Me.utmMain.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.True
        Me.utmMain.DesignerFlags = 1
        Me.utmMain.DockWithinContainer = Me
        Me.utmMain.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        OptionSet1.AllowAllUp = False
        Me.utmMain.OptionSets.Add(OptionSet1)
        Me.utmMain.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.None
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        UltraToolbar1.Text = "MainMenu"
        Me.utmMain.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        PopupMenuTool6.SharedPropsInternal.Caption = "File"
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3})
        ButtonTool4.SharedPropsInternal.Caption = "Print"
        ButtonTool4.SharedPropsInternal.Category = "File"
        ButtonTool5.SharedPropsInternal.Caption = "Print Setup..."
        ButtonTool5.SharedPropsInternal.Category = "File"
        ButtonTool6.SharedPropsInternal.Caption = "Font..."
        ButtonTool6.SharedPropsInternal.Category = "View"
        ButtonTool7.SharedPropsInternal.Caption = "Close Window"
        ButtonTool7.SharedPropsInternal.Category = "File"
        PopupMenuTool7.SharedPropsInternal.Caption = "Edit"
        PopupMenuTool7.SharedPropsInternal.Category = "Edit"
        ButtonTool10.InstanceProps.IsFirstInGroup = True
        ButtonTool15.InstanceProps.IsFirstInGroup = True
        StateButtonTool1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        ButtonTool17.InstanceProps.IsFirstInGroup = True
        ButtonTool20.InstanceProps.IsFirstInGroup = True
        ButtonTool22.InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, StateButtonTool1, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24})
        ButtonTool25.SharedPropsInternal.Caption = "Undo"
        ButtonTool25.SharedPropsInternal.Category = "Edit"
        ButtonTool25.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        ButtonTool26.SharedPropsInternal.Caption = "Redo"
        ButtonTool26.SharedPropsInternal.Category = "Edit"
        ButtonTool26.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        ButtonTool27.SharedPropsInternal.Caption = "Cut"
        ButtonTool27.SharedPropsInternal.Category = "Edit"
        ButtonTool27.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        ButtonTool28.SharedPropsInternal.Caption = "Copy"
        ButtonTool28.SharedPropsInternal.Category = "Edit"
        ButtonTool28.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        ButtonTool29.SharedPropsInternal.Caption = "Paste"
        ButtonTool29.SharedPropsInternal.Category = "Edit"
        ButtonTool29.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        ButtonTool30.SharedPropsInternal.Caption = "Delete"
        ButtonTool30.SharedPropsInternal.Category = "Edit"
        ButtonTool30.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.Del
        ButtonTool31.SharedPropsInternal.Caption = "Select All"
        ButtonTool31.SharedPropsInternal.Category = "Edit"
        ButtonTool32.SharedPropsInternal.Caption = "Indent"
        ButtonTool32.SharedPropsInternal.Category = "Edit"
        ButtonTool33.SharedPropsInternal.Caption = "Outdent"
        ButtonTool33.SharedPropsInternal.Category = "Edit"
        ButtonTool34.SharedPropsInternal.Caption = "Find..."
        ButtonTool34.SharedPropsInternal.Category = "Edit"
        ButtonTool34.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        ButtonTool35.SharedPropsInternal.Caption = "Replace..."
        ButtonTool35.SharedPropsInternal.Category = "Edit"
        ButtonTool35.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        ButtonTool36.SharedPropsInternal.Caption = "Again"
        ButtonTool36.SharedPropsInternal.Category = "Edit"
        ButtonTool36.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F3
        ButtonTool37.SharedPropsInternal.Caption = "Complete Word"
        ButtonTool37.SharedPropsInternal.Category = "Edit"
        ButtonTool38.SharedPropsInternal.Caption = "Parameter Info"
        ButtonTool38.SharedPropsInternal.Category = "Edit"
        ButtonTool38.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        ButtonTool39.SharedPropsInternal.Caption = "UserDialog..."
        ButtonTool39.SharedPropsInternal.Category = "Edit"
        ButtonTool40.SharedPropsInternal.Caption = "References..."
        ButtonTool40.SharedPropsInternal.Category = "Edit"
        PopupMenuTool8.SharedPropsInternal.Caption = "Debug"
        PopupMenuTool8.SharedPropsInternal.Category = "Debug"
        ButtonTool44.InstanceProps.IsFirstInGroup = True
        ButtonTool47.InstanceProps.IsFirstInGroup = True
        ButtonTool50.InstanceProps.IsFirstInGroup = True
        PopupMenuTool8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51})
        ButtonTool52.SharedPropsInternal.Caption = "Step Into"
        ButtonTool52.SharedPropsInternal.Category = "Debug"
        ButtonTool52.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F8
        ButtonTool53.SharedPropsInternal.Caption = "Step Over"
        ButtonTool53.SharedPropsInternal.Category = "Debug"
        ButtonTool53.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.ShiftF8
        ButtonTool54.SharedPropsInternal.Caption = "Step Out"
        ButtonTool54.SharedPropsInternal.Category = "Debug"
        ButtonTool54.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlF8
        ButtonTool55.SharedPropsInternal.Caption = "Step to Cursor"
        ButtonTool55.SharedPropsInternal.Category = "Debug"
        ButtonTool55.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F7
        ButtonTool56.SharedPropsInternal.Caption = "Toggle Break"
        ButtonTool56.SharedPropsInternal.Category = "Debug"
        ButtonTool56.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F9
        ButtonTool57.SharedPropsInternal.Caption = "Clear All Breaks"
        ButtonTool57.SharedPropsInternal.Category = "Debug"
        ButtonTool57.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF9
        ButtonTool58.SharedPropsInternal.Caption = "Quick Watch"
        ButtonTool58.SharedPropsInternal.Category = "Debug"
        ButtonTool58.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.ShiftF9
        ButtonTool59.SharedPropsInternal.Caption = "Add Watch"
        ButtonTool59.SharedPropsInternal.Category = "Debug"
        ButtonTool59.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlF9
        ButtonTool60.SharedPropsInternal.Caption = "Browse"
        ButtonTool60.SharedPropsInternal.Category = "Debug"
        ButtonTool61.SharedPropsInternal.Caption = "Set Next Statement"
        ButtonTool61.SharedPropsInternal.Category = "Debug"
        ButtonTool62.SharedPropsInternal.Caption = "Show Next Statement"
        ButtonTool62.SharedPropsInternal.Category = "Debug"
        PopupMenuTool9.SharedPropsInternal.Caption = "Help"
        PopupMenuTool9.SharedPropsInternal.Category = "Help"
        ButtonTool67.InstanceProps.IsFirstInGroup = True
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool63, ButtonTool64, ButtonTool65, ButtonTool66, ButtonTool67})
        ButtonTool68.SharedPropsInternal.Caption = "Editor Help"
        ButtonTool68.SharedPropsInternal.Category = "Help"
        ButtonTool69.SharedPropsInternal.Caption = "Language Help"
        ButtonTool69.SharedPropsInternal.Category = "Help"
        ButtonTool70.SharedPropsInternal.Caption = "Topic Search"
        ButtonTool70.SharedPropsInternal.Category = "Help"
        ButtonTool71.SharedPropsInternal.Caption = "Properties"
        ButtonTool71.SharedPropsInternal.Category = "Edit"
        PopupMenuTool10.SharedPropsInternal.Caption = "View"
        PopupMenuTool10.SharedPropsInternal.Category = "View"
        StateButtonTool2.Checked = True
        StateButtonTool2.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool3.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool4.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool5.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool6.Checked = True
        StateButtonTool6.InstanceProps.IsFirstInGroup = True
        StateButtonTool6.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool7.Checked = True
        StateButtonTool7.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool8.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool9.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        ButtonTool72.InstanceProps.IsFirstInGroup = True
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool2, StateButtonTool3, StateButtonTool4, StateButtonTool5, StateButtonTool6, StateButtonTool7, StateButtonTool8, StateButtonTool9, ButtonTool72, PopupMenuTool11})
        StateButtonTool10.Checked = True
        StateButtonTool10.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool10.SharedPropsInternal.Caption = "Immediate"
        StateButtonTool10.SharedPropsInternal.Category = "View"
        StateButtonTool10.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        StateButtonTool11.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool11.SharedPropsInternal.Caption = "Watch"
        StateButtonTool11.SharedPropsInternal.Category = "View"
        StateButtonTool11.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        StateButtonTool12.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool12.SharedPropsInternal.Caption = "Stack"
        StateButtonTool12.SharedPropsInternal.Category = "View"
        StateButtonTool12.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        StateButtonTool13.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool13.SharedPropsInternal.Caption = "Loaded"
        StateButtonTool13.SharedPropsInternal.Category = "View"
        StateButtonTool13.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        StateButtonTool14.Checked = True
        StateButtonTool14.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool14.SharedPropsInternal.Caption = "Toolbar"
        StateButtonTool14.SharedPropsInternal.Category = "View"
        StateButtonTool15.Checked = True
        StateButtonTool15.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool15.SharedPropsInternal.Caption = "Statusbar"
        StateButtonTool15.SharedPropsInternal.Category = "View"
        StateButtonTool16.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool16.SharedPropsInternal.Caption = "Edit Buttons"
        StateButtonTool16.SharedPropsInternal.Category = "View"
        StateButtonTool17.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool17.SharedPropsInternal.Caption = "Always Split"
        StateButtonTool17.SharedPropsInternal.Category = "View"
        PopupMenuTool12.SharedPropsInternal.Caption = "Tab Width"
        PopupMenuTool12.SharedPropsInternal.Category = "View"
        StateButtonTool18.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool19.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool20.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool21.Checked = True
        StateButtonTool21.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool22.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool23.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool24.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool25.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool18, StateButtonTool19, StateButtonTool20, StateButtonTool21, StateButtonTool22, StateButtonTool23, StateButtonTool24, StateButtonTool25})
        StateButtonTool26.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool26.OptionSetKey = "TabWidth"
        StateButtonTool26.SharedPropsInternal.Caption = "1"
        StateButtonTool26.SharedPropsInternal.Category = "View"
        StateButtonTool27.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool27.OptionSetKey = "TabWidth"
        StateButtonTool27.SharedPropsInternal.Caption = "2"
        StateButtonTool27.SharedPropsInternal.Category = "View"
        StateButtonTool28.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool28.OptionSetKey = "TabWidth"
        StateButtonTool28.SharedPropsInternal.Caption = "3"
        StateButtonTool28.SharedPropsInternal.Category = "View"
        StateButtonTool29.Checked = True
        StateButtonTool29.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool29.OptionSetKey = "TabWidth"
        StateButtonTool29.SharedPropsInternal.Caption = "4"
        StateButtonTool29.SharedPropsInternal.Category = "View"
        StateButtonTool30.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool30.OptionSetKey = "TabWidth"
        StateButtonTool30.SharedPropsInternal.Caption = "5"
        StateButtonTool30.SharedPropsInternal.Category = "View"
        StateButtonTool31.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool31.OptionSetKey = "TabWidth"
        StateButtonTool31.SharedPropsInternal.Caption = "6"
        StateButtonTool31.SharedPropsInternal.Category = "View"
        StateButtonTool32.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool32.OptionSetKey = "TabWidth"
        StateButtonTool32.SharedPropsInternal.Caption = "7"
        StateButtonTool32.SharedPropsInternal.Category = "View"
        StateButtonTool33.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool33.OptionSetKey = "TabWidth"
        StateButtonTool33.SharedPropsInternal.Caption = "8"
        StateButtonTool33.SharedPropsInternal.Category = "View"
        StateButtonTool34.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.AlwaysShowText
        StateButtonTool34.SharedPropsInternal.Caption = "Tab As Spaces"
        StateButtonTool34.SharedPropsInternal.Category = "Edit"
        ButtonTool73.SharedPropsInternal.Caption = "Script Documentation"
        ButtonTool73.SharedPropsInternal.Category = "Help"
        ButtonTool74.SharedPropsInternal.Caption = "Object References..."
        ButtonTool74.SharedPropsInternal.Category = "Help"
        Me.utmMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool6, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, PopupMenuTool7, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, PopupMenuTool8, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, ButtonTool57, ButtonTool58, ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62, PopupMenuTool9, ButtonTool68, ButtonTool69, ButtonTool70, ButtonTool71, PopupMenuTool10, StateButtonTool10, StateButtonTool11, StateButtonTool12, StateButtonTool13, StateButtonTool14, StateButtonTool15, StateButtonTool16, StateButtonTool17, PopupMenuTool12, StateButtonTool26, StateButtonTool27, StateButtonTool28, StateButtonTool29, StateButtonTool30, StateButtonTool31, StateButtonTool32, StateButtonTool33, StateButtonTool34, ButtonTool73, ButtonTool74})
        '
        '_frmScript_Toolbars_Dock_Area_Right
        '
        Me._frmScript_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmScript_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmScript_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmScript_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmScript_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(490, 25)
        Me._frmScript_Toolbars_Dock_Area_Right.Name = "_frmScript_Toolbars_Dock_Area_Right"
        Me._frmScript_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 389)
        Me._frmScript_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmMain
        '
        '_frmScript_Toolbars_Dock_Area_Top
        '
        Me._frmScript_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmScript_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmScript_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmScript_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmScript_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmScript_Toolbars_Dock_Area_Top.Name = "_frmScript_Toolbars_Dock_Area_Top"
        Me._frmScript_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(490, 25)
        Me._frmScript_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmMain
        '
        '_frmScript_Toolbars_Dock_Area_Bottom
        '
        Me._frmScript_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmScript_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmScript_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmScript_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmScript_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 414)
        Me._frmScript_Toolbars_Dock_Area_Bottom.Name = "_frmScript_Toolbars_Dock_Area_Bottom"
        Me._frmScript_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(490, 0)
        Me._frmScript_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmMain
        '
        'frmScript
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 414)
        Me.Controls.Add(Me.frmScript_Fill_Panel)
        Me.Controls.Add(Me._frmScript_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmScript_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmScript_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmScript_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmScript"
        Me.Text = "Script"
        Me.frmScript_Fill_Panel.ResumeLayout(False)
        CType(Me.AxBasicIdeCtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
