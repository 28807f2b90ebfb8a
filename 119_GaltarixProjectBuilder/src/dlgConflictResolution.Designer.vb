<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgConflictResolution
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("SyncZoom")
        Dim OptionSet2 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ShowAllFields")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousConflict")
        Dim LabelTool1 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("ConflictCounter")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextConflict")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SyncZoom", "SyncZoom")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAllFields", "ShowAllFields")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim MainToolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainToolbar")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousConflict")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextConflict")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SyncZoom", "SyncZoom")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAllFields", "ShowAllFields")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LabelTool2 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("ConflictCounter")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgConflictResolution))
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.lblLeft2 = New System.Windows.Forms.Label()
        Me.btnUntrainLeft = New System.Windows.Forms.Button()
        Me.lblPageIndexLeft = New System.Windows.Forms.Label()
        Me.btnPreviousPageLeft = New Infragistics.Win.Misc.UltraButton()
        Me.btnNextPageLeft = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteLeft = New System.Windows.Forms.Button()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.ViewerLeft = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.lblDeletedLeft = New System.Windows.Forms.Label()
        Me.lblRight2 = New System.Windows.Forms.Label()
        Me.btnUntrainRight = New System.Windows.Forms.Button()
        Me.lblPageIndexRight = New System.Windows.Forms.Label()
        Me.btnPreviousPageRight = New Infragistics.Win.Misc.UltraButton()
        Me.btnNextPageRight = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteRight = New System.Windows.Forms.Button()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.ViewerRight = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.lblDeletedRight = New System.Windows.Forms.Label()
        Me.dlgConflictResolution_Fill_Panel = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblResolved = New System.Windows.Forms.Label()
        Me.lblRemaining = New System.Windows.Forms.Label()
        Me._dlgConflictResolution_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._dlgConflictResolution_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._dlgConflictResolution_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDeleteBothLeft = New System.Windows.Forms.Button()
        Me.btnUntrainBothLeft = New System.Windows.Forms.Button()
        Me.btnDeleteBothRight = New System.Windows.Forms.Button()
        Me.btnUntrainBothRight = New System.Windows.Forms.Button()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.ViewerLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewerRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dlgConflictResolution_Fill_Panel.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        resources.ApplyResources(Me.SplitContainerMain, "SplitContainerMain")
        Me.SplitContainerMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnUntrainBothLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnDeleteBothLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblLeft2)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnUntrainLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblPageIndexLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPreviousPageLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnNextPageLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnDeleteLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.ViewerLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblDeletedLeft)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnUntrainBothRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnDeleteBothRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblRight2)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnUntrainRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblPageIndexRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnPreviousPageRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnNextPageRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnDeleteRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.ViewerRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblDeletedRight)
        '
        'lblLeft2
        '
        resources.ApplyResources(Me.lblLeft2, "lblLeft2")
        Me.lblLeft2.ForeColor = System.Drawing.Color.Red
        Me.lblLeft2.Name = "lblLeft2"
        '
        'btnUntrainLeft
        '
        Me.btnUntrainLeft.Image = My.Resources.Resources.Eraser
        resources.ApplyResources(Me.btnUntrainLeft, "btnUntrainLeft")
        Me.btnUntrainLeft.Name = "btnUntrainLeft"
        Me.btnUntrainLeft.UseVisualStyleBackColor = True
        '
        'lblPageIndexLeft
        '
        resources.ApplyResources(Me.lblPageIndexLeft, "lblPageIndexLeft")
        Me.lblPageIndexLeft.Name = "lblPageIndexLeft"
        '
        'btnPreviousPageLeft
        '
        Appearance3.Image = My.Resources.Resources.PagePrevious_16_256
        resources.ApplyResources(Appearance3.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance3, "Appearance1")
        CType(Appearance3, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnPreviousPageLeft.Appearance = Appearance3
        resources.ApplyResources(Me.btnPreviousPageLeft, "btnPreviousPageLeft")
        Me.btnPreviousPageLeft.Name = "btnPreviousPageLeft"
        '
        'btnNextPageLeft
        '
        Appearance1.Image = My.Resources.Resources.PageNext_16_256
        resources.ApplyResources(Appearance1.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance1, "Appearance2")
        CType(Appearance1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnNextPageLeft.Appearance = Appearance1
        resources.ApplyResources(Me.btnNextPageLeft, "btnNextPageLeft")
        Me.btnNextPageLeft.Name = "btnNextPageLeft"
        '
        'btnDeleteLeft
        '
        Me.btnDeleteLeft.Image = My.Resources.Resources.delete
        resources.ApplyResources(Me.btnDeleteLeft, "btnDeleteLeft")
        Me.btnDeleteLeft.Name = "btnDeleteLeft"
        Me.btnDeleteLeft.UseVisualStyleBackColor = True
        '
        'lblLeft
        '
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.Name = "lblLeft"
        '
        'ViewerLeft
        '
        resources.ApplyResources(Me.ViewerLeft, "ViewerLeft")
        Me.ViewerLeft.Name = "ViewerLeft"
        Me.ViewerLeft.OcxState = CType(resources.GetObject("ViewerLeft.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblDeletedLeft
        '
        resources.ApplyResources(Me.lblDeletedLeft, "lblDeletedLeft")
        Me.lblDeletedLeft.Name = "lblDeletedLeft"
        '
        'lblRight2
        '
        resources.ApplyResources(Me.lblRight2, "lblRight2")
        Me.lblRight2.ForeColor = System.Drawing.Color.Red
        Me.lblRight2.Name = "lblRight2"
        '
        'btnUntrainRight
        '
        Me.btnUntrainRight.Image = My.Resources.Resources.Eraser
        resources.ApplyResources(Me.btnUntrainRight, "btnUntrainRight")
        Me.btnUntrainRight.Name = "btnUntrainRight"
        Me.btnUntrainRight.UseVisualStyleBackColor = True
        '
        'lblPageIndexRight
        '
        resources.ApplyResources(Me.lblPageIndexRight, "lblPageIndexRight")
        Me.lblPageIndexRight.Name = "lblPageIndexRight"
        '
        'btnPreviousPageRight
        '
        Appearance2.Image = My.Resources.Resources.PagePrevious_16_256
        resources.ApplyResources(Appearance2.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance2, "Appearance3")
        CType(Appearance2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnPreviousPageRight.Appearance = Appearance2
        resources.ApplyResources(Me.btnPreviousPageRight, "btnPreviousPageRight")
        Me.btnPreviousPageRight.Name = "btnPreviousPageRight"
        '
        'btnNextPageRight
        '
        Appearance4.Image = My.Resources.Resources.PageNext_16_256
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        CType(Appearance4, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnNextPageRight.Appearance = Appearance4
        resources.ApplyResources(Me.btnNextPageRight, "btnNextPageRight")
        Me.btnNextPageRight.Name = "btnNextPageRight"
        '
        'btnDeleteRight
        '
        Me.btnDeleteRight.Image = My.Resources.Resources.delete
        resources.ApplyResources(Me.btnDeleteRight, "btnDeleteRight")
        Me.btnDeleteRight.Name = "btnDeleteRight"
        Me.btnDeleteRight.UseVisualStyleBackColor = True
        '
        'lblRight
        '
        resources.ApplyResources(Me.lblRight, "lblRight")
        Me.lblRight.Name = "lblRight"
        '
        'ViewerRight
        '
        resources.ApplyResources(Me.ViewerRight, "ViewerRight")
        Me.ViewerRight.Name = "ViewerRight"
        Me.ViewerRight.OcxState = CType(resources.GetObject("ViewerRight.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblDeletedRight
        '
        resources.ApplyResources(Me.lblDeletedRight, "lblDeletedRight")
        Me.lblDeletedRight.Name = "lblDeletedRight"
        '
        'dlgConflictResolution_Fill_Panel
        '
        Me.dlgConflictResolution_Fill_Panel.Controls.Add(Me.btnClose)
        Me.dlgConflictResolution_Fill_Panel.Controls.Add(Me.PictureBox2)
        Me.dlgConflictResolution_Fill_Panel.Controls.Add(Me.PictureBox1)
        Me.dlgConflictResolution_Fill_Panel.Controls.Add(Me.lblResolved)
        Me.dlgConflictResolution_Fill_Panel.Controls.Add(Me.lblRemaining)
        Me.dlgConflictResolution_Fill_Panel.Controls.Add(Me.SplitContainerMain)
        Me.dlgConflictResolution_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.dlgConflictResolution_Fill_Panel, "dlgConflictResolution_Fill_Panel")
        Me.dlgConflictResolution_Fill_Panel.Name = "dlgConflictResolution_Fill_Panel"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Image = My.Resources.Resources.ConflictResolvedIcon
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.Resources.ConflictIcon
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lblResolved
        '
        resources.ApplyResources(Me.lblResolved, "lblResolved")
        Me.lblResolved.Name = "lblResolved"
        '
        'lblRemaining
        '
        resources.ApplyResources(Me.lblRemaining, "lblRemaining")
        Me.lblRemaining.Name = "lblRemaining"
        '
        '_dlgConflictResolution_Toolbars_Dock_Area_Left
        '
        Me._dlgConflictResolution_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgConflictResolution_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._dlgConflictResolution_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._dlgConflictResolution_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgConflictResolution_Toolbars_Dock_Area_Left, "_dlgConflictResolution_Toolbars_Dock_Area_Left")
        Me._dlgConflictResolution_Toolbars_Dock_Area_Left.Name = "_dlgConflictResolution_Toolbars_Dock_Area_Left"
        Me._dlgConflictResolution_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager
        '
        'UltraToolbarsManager
        '
        Me.UltraToolbarsManager.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraToolbarsManager.DesignerFlags = 1
        Me.UltraToolbarsManager.DockWithinContainer = Me
        Me.UltraToolbarsManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager.OptionSets.Add(OptionSet1)
        Me.UltraToolbarsManager.OptionSets.Add(OptionSet2)
        Me.UltraToolbarsManager.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.VisualStudio2005
        '
        'MainToolbar
        '
        MainToolbar.DockedColumn = 0
        MainToolbar.DockedRow = 0
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        CType(ButtonTool1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(LabelTool1.SharedProps, "LabelTool1.SharedProps")
        CType(LabelTool1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        CType(ButtonTool2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        CType(ButtonTool5, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        CType(ButtonTool6, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        CType(ButtonTool7, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        CType(StateButtonTool1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
        CType(StateButtonTool3, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        ButtonTool11.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        CType(ButtonTool11, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        MainToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, LabelTool1, ButtonTool2, ButtonTool5, ButtonTool6, ButtonTool7, StateButtonTool1, StateButtonTool3, ButtonTool11})
        MainToolbar.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        MainToolbar.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        MainToolbar.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.[Hidden]
        resources.ApplyResources(MainToolbar, "UltraToolbar1")
        Me.UltraToolbarsManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {MainToolbar})
        Appearance13.Image = My.Resources.Resources.PreviousConflictIcon
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        CType(Appearance13, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        resources.ApplyResources(ButtonTool3.SharedPropsInternal, "ButtonTool3.SharedPropsInternal")
        ButtonTool3.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool3.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F3
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        CType(ButtonTool3, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance14.Image = My.Resources.Resources.NextConflictIcon
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        CType(Appearance14, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        resources.ApplyResources(ButtonTool4.SharedPropsInternal, "ButtonTool4.SharedPropsInternal")
        ButtonTool4.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool4.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F4
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        CType(ButtonTool4, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance11.Image = My.Resources.Resources.ZoomIn
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        CType(Appearance11, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        resources.ApplyResources(ButtonTool8.SharedPropsInternal, "ButtonTool8.SharedPropsInternal")
        ButtonTool8.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        CType(ButtonTool8, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance12.Image = My.Resources.Resources.ZoomOut
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        CType(Appearance12, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        resources.ApplyResources(ButtonTool9.SharedPropsInternal, "ButtonTool9.SharedPropsInternal")
        ButtonTool9.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        CType(ButtonTool9, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance15.Image = My.Resources.Resources.DocView_PageBestFit_16_256
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        CType(Appearance15, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        resources.ApplyResources(ButtonTool10.SharedPropsInternal, "ButtonTool10.SharedPropsInternal")
        ButtonTool10.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        CType(ButtonTool10, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        StateButtonTool2.OptionSetKey = "SyncZoom"
        Appearance16.Image = My.Resources.Resources.ZoomSynched
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        CType(Appearance16, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        StateButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        resources.ApplyResources(StateButtonTool2.SharedPropsInternal, "StateButtonTool2.SharedPropsInternal")
        StateButtonTool2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        CType(StateButtonTool2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        StateButtonTool4.OptionSetKey = "ShowAllFields"
        Appearance17.Image = My.Resources.Resources.AddonFields_SW_16_256
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        CType(Appearance17, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        StateButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        resources.ApplyResources(StateButtonTool4.SharedPropsInternal, "StateButtonTool4.SharedPropsInternal")
        StateButtonTool4.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
        CType(StateButtonTool4, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance18.Image = My.Resources.Resources.Help_16_256
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        CType(Appearance18, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        resources.ApplyResources(ButtonTool12.SharedPropsInternal, "ButtonTool12.SharedPropsInternal")
        ButtonTool12.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
        CType(ButtonTool12, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(Appearance23, "Appearance23")
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        CType(Appearance23, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        LabelTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        resources.ApplyResources(LabelTool2.SharedPropsInternal, "LabelTool2.SharedPropsInternal")
        resources.ApplyResources(LabelTool2.SharedProps, "LabelTool2.SharedProps")
        CType(LabelTool2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps|SharedPropsInternal"
        Me.UltraToolbarsManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool8, ButtonTool9, ButtonTool10, StateButtonTool2, StateButtonTool4, ButtonTool12, LabelTool2})
        '
        '_dlgConflictResolution_Toolbars_Dock_Area_Right
        '
        Me._dlgConflictResolution_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgConflictResolution_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._dlgConflictResolution_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._dlgConflictResolution_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgConflictResolution_Toolbars_Dock_Area_Right, "_dlgConflictResolution_Toolbars_Dock_Area_Right")
        Me._dlgConflictResolution_Toolbars_Dock_Area_Right.Name = "_dlgConflictResolution_Toolbars_Dock_Area_Right"
        Me._dlgConflictResolution_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager
        '
        '_dlgConflictResolution_Toolbars_Dock_Area_Top
        '
        Me._dlgConflictResolution_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgConflictResolution_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._dlgConflictResolution_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._dlgConflictResolution_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgConflictResolution_Toolbars_Dock_Area_Top, "_dlgConflictResolution_Toolbars_Dock_Area_Top")
        Me._dlgConflictResolution_Toolbars_Dock_Area_Top.Name = "_dlgConflictResolution_Toolbars_Dock_Area_Top"
        Me._dlgConflictResolution_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager
        '
        '_dlgConflictResolution_Toolbars_Dock_Area_Bottom
        '
        Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom, "_dlgConflictResolution_Toolbars_Dock_Area_Bottom")
        Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom.Name = "_dlgConflictResolution_Toolbars_Dock_Area_Bottom"
        Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager
        '
        'btnDeleteBothLeft
        '
        Me.btnDeleteBothLeft.Image = My.Resources.Resources.Delete2_32
        resources.ApplyResources(Me.btnDeleteBothLeft, "btnDeleteBothLeft")
        Me.btnDeleteBothLeft.Name = "btnDeleteBothLeft"
        Me.btnDeleteBothLeft.UseVisualStyleBackColor = True
        '
        'btnUntrainBothLeft
        '
        Me.btnUntrainBothLeft.Image = My.Resources.Resources.Eraser4_32
        resources.ApplyResources(Me.btnUntrainBothLeft, "btnUntrainBothLeft")
        Me.btnUntrainBothLeft.Name = "btnUntrainBothLeft"
        Me.btnUntrainBothLeft.UseVisualStyleBackColor = True
        '
        'btnDeleteBothRight
        '
        Me.btnDeleteBothRight.Image = My.Resources.Resources.Delete2_32
        resources.ApplyResources(Me.btnDeleteBothRight, "btnDeleteBothRight")
        Me.btnDeleteBothRight.Name = "btnDeleteBothRight"
        Me.btnDeleteBothRight.UseVisualStyleBackColor = True
        '
        'btnUntrainBothRight
        '
        Me.btnUntrainBothRight.Image = My.Resources.Resources.Eraser4_32
        resources.ApplyResources(Me.btnUntrainBothRight, "btnUntrainBothRight")
        Me.btnUntrainBothRight.Name = "btnUntrainBothRight"
        Me.btnUntrainBothRight.UseVisualStyleBackColor = True
        '
        'dlgConflictResolution
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dlgConflictResolution_Fill_Panel)
        Me.Controls.Add(Me._dlgConflictResolution_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._dlgConflictResolution_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._dlgConflictResolution_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._dlgConflictResolution_Toolbars_Dock_Area_Top)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "dlgConflictResolution"
        Me.ShowInTaskbar = False
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        CType(Me.ViewerLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewerRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dlgConflictResolution_Fill_Panel.ResumeLayout(False)
        Me.dlgConflictResolution_Fill_Panel.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents ViewerLeft As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents btnDeleteLeft As System.Windows.Forms.Button
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents btnDeleteRight As System.Windows.Forms.Button
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents UltraToolbarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents dlgConflictResolution_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _dlgConflictResolution_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgConflictResolution_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgConflictResolution_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgConflictResolution_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents btnPreviousPageLeft As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNextPageLeft As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblRemaining As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblPageIndexLeft As System.Windows.Forms.Label
    Friend WithEvents lblPageIndexRight As System.Windows.Forms.Label
    Friend WithEvents btnPreviousPageRight As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNextPageRight As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblResolved As System.Windows.Forms.Label
    Friend WithEvents btnUntrainLeft As System.Windows.Forms.Button
    Friend WithEvents btnUntrainRight As System.Windows.Forms.Button
    Friend WithEvents lblDeletedLeft As System.Windows.Forms.Label
    Friend WithEvents lblDeletedRight As System.Windows.Forms.Label
    Friend WithEvents lblLeft2 As System.Windows.Forms.Label
    Friend WithEvents lblRight2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ViewerRight As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents btnUntrainBothLeft As System.Windows.Forms.Button
    Friend WithEvents btnDeleteBothLeft As System.Windows.Forms.Button
    Friend WithEvents btnUntrainBothRight As System.Windows.Forms.Button
    Friend WithEvents btnDeleteBothRight As System.Windows.Forms.Button
End Class
