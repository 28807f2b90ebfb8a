Namespace ConflictResolution
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConflictResolutionDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConflictResolutionDialog))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ShowAllFields")
        Dim OptionSet2 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("SyncZoom")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainToolbar")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToPreviousUnresolvedConflict")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousConflict")
        Dim LabelTool2 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("ConflictCounter")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextConflict")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToNextUnresolvedConflict")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnBestFit")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SyncZoom", "SyncZoom")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAllFields", "ShowAllFields")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousConflict")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextConflict")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnBestFit")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SyncZoom", "SyncZoom")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowAllFields", "ShowAllFields")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LabelTool3 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("ConflictCounter")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToNextUnresolvedConflict")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool1")
        Dim LabelTool4 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("ConflictPositionLabel")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveToPreviousUnresolvedConflict")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.btnClearFieldsLeft = New System.Windows.Forms.Button()
        Me.btnDeleteDocumentsLeft = New System.Windows.Forms.Button()
        Me.lblLeft2 = New System.Windows.Forms.Label()
        Me.btnClearFieldLeft = New System.Windows.Forms.Button()
        Me.lblPageIndexLeft = New System.Windows.Forms.Label()
        Me.btnPreviousPageLeft = New Infragistics.Win.Misc.UltraButton()
        Me.btnNextPageLeft = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteDocumentLeft = New System.Windows.Forms.Button()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.LeftViewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.lblDeletedLeft = New System.Windows.Forms.Label()
        Me.btnClearFieldsRight = New System.Windows.Forms.Button()
        Me.btnDeleteDocumentsRight = New System.Windows.Forms.Button()
        Me.lblRight2 = New System.Windows.Forms.Label()
        Me.btnClearFieldRight = New System.Windows.Forms.Button()
        Me.lblPageIndexRight = New System.Windows.Forms.Label()
        Me.btnPreviousPageRight = New Infragistics.Win.Misc.UltraButton()
        Me.btnNextPageRight = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteDocumentRight = New System.Windows.Forms.Button()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.RightViewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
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
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.LeftViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightViewer, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnClearFieldsLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnDeleteDocumentsLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblLeft2)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnClearFieldLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblPageIndexLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnPreviousPageLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnNextPageLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.btnDeleteDocumentLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblLeft)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.LeftViewer)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lblDeletedLeft)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnClearFieldsRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnDeleteDocumentsRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblRight2)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnClearFieldRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblPageIndexRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnPreviousPageRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnNextPageRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.btnDeleteDocumentRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblRight)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.RightViewer)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lblDeletedRight)
        '
        'btnClearFieldsLeft
        '
        Me.btnClearFieldsLeft.Image = My.Resources.Resources.Eraser4_32
        resources.ApplyResources(Me.btnClearFieldsLeft, "btnClearFieldsLeft")
        Me.btnClearFieldsLeft.Name = "btnClearFieldsLeft"
        Me.btnClearFieldsLeft.UseVisualStyleBackColor = True
        '
        'btnDeleteDocumentsLeft
        '
        Me.btnDeleteDocumentsLeft.Image = My.Resources.Resources.Delete2_32
        resources.ApplyResources(Me.btnDeleteDocumentsLeft, "btnDeleteDocumentsLeft")
        Me.btnDeleteDocumentsLeft.Name = "btnDeleteDocumentsLeft"
        Me.btnDeleteDocumentsLeft.UseVisualStyleBackColor = True
        '
        'lblLeft2
        '
        resources.ApplyResources(Me.lblLeft2, "lblLeft2")
        Me.lblLeft2.AutoEllipsis = True
        Me.lblLeft2.ForeColor = System.Drawing.Color.Red
        Me.lblLeft2.Name = "lblLeft2"
        '
        'btnClearFieldLeft
        '
        Me.btnClearFieldLeft.Image = My.Resources.Resources.Eraser
        resources.ApplyResources(Me.btnClearFieldLeft, "btnClearFieldLeft")
        Me.btnClearFieldLeft.Name = "btnClearFieldLeft"
        Me.btnClearFieldLeft.UseVisualStyleBackColor = True
        '
        'lblPageIndexLeft
        '
        resources.ApplyResources(Me.lblPageIndexLeft, "lblPageIndexLeft")
        Me.lblPageIndexLeft.Name = "lblPageIndexLeft"
        '
        'btnPreviousPageLeft
        '
        Appearance1.Image = My.Resources.Resources.PagePrevious_16_256
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnPreviousPageLeft.Appearance = Appearance1
        resources.ApplyResources(Me.btnPreviousPageLeft, "btnPreviousPageLeft")
        Me.btnPreviousPageLeft.Name = "btnPreviousPageLeft"
        '
        'btnNextPageLeft
        '
        Appearance2.Image = My.Resources.Resources.PageNext_16_256
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnNextPageLeft.Appearance = Appearance2
        resources.ApplyResources(Me.btnNextPageLeft, "btnNextPageLeft")
        Me.btnNextPageLeft.Name = "btnNextPageLeft"
        '
        'btnDeleteDocumentLeft
        '
        Me.btnDeleteDocumentLeft.Image = My.Resources.Resources.delete
        resources.ApplyResources(Me.btnDeleteDocumentLeft, "btnDeleteDocumentLeft")
        Me.btnDeleteDocumentLeft.Name = "btnDeleteDocumentLeft"
        Me.btnDeleteDocumentLeft.UseVisualStyleBackColor = True
        '
        'lblLeft
        '
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.AutoEllipsis = True
        Me.lblLeft.Name = "lblLeft"
        '
        'LeftViewer
        '
        resources.ApplyResources(Me.LeftViewer, "LeftViewer")
        Me.LeftViewer.Name = "LeftViewer"
        Me.LeftViewer.OcxState = CType(resources.GetObject("LeftViewer.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblDeletedLeft
        '
        resources.ApplyResources(Me.lblDeletedLeft, "lblDeletedLeft")
        Me.lblDeletedLeft.Name = "lblDeletedLeft"
        '
        'btnClearFieldsRight
        '
        Me.btnClearFieldsRight.Image = My.Resources.Resources.Eraser4_32
        resources.ApplyResources(Me.btnClearFieldsRight, "btnClearFieldsRight")
        Me.btnClearFieldsRight.Name = "btnClearFieldsRight"
        Me.btnClearFieldsRight.UseVisualStyleBackColor = True
        '
        'btnDeleteDocumentsRight
        '
        Me.btnDeleteDocumentsRight.Image = My.Resources.Resources.Delete2_32
        resources.ApplyResources(Me.btnDeleteDocumentsRight, "btnDeleteDocumentsRight")
        Me.btnDeleteDocumentsRight.Name = "btnDeleteDocumentsRight"
        Me.btnDeleteDocumentsRight.UseVisualStyleBackColor = True
        '
        'lblRight2
        '
        resources.ApplyResources(Me.lblRight2, "lblRight2")
        Me.lblRight2.AutoEllipsis = True
        Me.lblRight2.ForeColor = System.Drawing.Color.Red
        Me.lblRight2.Name = "lblRight2"
        '
        'btnClearFieldRight
        '
        Me.btnClearFieldRight.Image = My.Resources.Resources.Eraser
        resources.ApplyResources(Me.btnClearFieldRight, "btnClearFieldRight")
        Me.btnClearFieldRight.Name = "btnClearFieldRight"
        Me.btnClearFieldRight.UseVisualStyleBackColor = True
        '
        'lblPageIndexRight
        '
        resources.ApplyResources(Me.lblPageIndexRight, "lblPageIndexRight")
        Me.lblPageIndexRight.Name = "lblPageIndexRight"
        '
        'btnPreviousPageRight
        '
        Appearance3.Image = My.Resources.Resources.PagePrevious_16_256
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.btnPreviousPageRight.Appearance = Appearance3
        resources.ApplyResources(Me.btnPreviousPageRight, "btnPreviousPageRight")
        Me.btnPreviousPageRight.Name = "btnPreviousPageRight"
        '
        'btnNextPageRight
        '
        Appearance4.Image = My.Resources.Resources.PageNext_16_256
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.btnNextPageRight.Appearance = Appearance4
        resources.ApplyResources(Me.btnNextPageRight, "btnNextPageRight")
        Me.btnNextPageRight.Name = "btnNextPageRight"
        '
        'btnDeleteDocumentRight
        '
        Me.btnDeleteDocumentRight.Image = My.Resources.Resources.delete
        resources.ApplyResources(Me.btnDeleteDocumentRight, "btnDeleteDocumentRight")
        Me.btnDeleteDocumentRight.Name = "btnDeleteDocumentRight"
        Me.btnDeleteDocumentRight.UseVisualStyleBackColor = True
        '
        'lblRight
        '
        resources.ApplyResources(Me.lblRight, "lblRight")
        Me.lblRight.AutoEllipsis = True
        Me.lblRight.Name = "lblRight"
        '
        'RightViewer
        '
        resources.ApplyResources(Me.RightViewer, "RightViewer")
        Me.RightViewer.Name = "RightViewer"
        Me.RightViewer.OcxState = CType(resources.GetObject("RightViewer.OcxState"), System.Windows.Forms.AxHost.State)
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
        Me.UltraToolbarsManager.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        ButtonTool8.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, LabelTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, StateButtonTool1, StateButtonTool2, ButtonTool8})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.UltraToolbarsManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance13.Image = My.Resources.Resources.PreviousConflictIcon
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        resources.ApplyResources(ButtonTool9.SharedPropsInternal, "ButtonTool3.SharedPropsInternal")
        ButtonTool9.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool9.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F3
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance14.Image = My.Resources.Resources.NextConflictIcon
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        resources.ApplyResources(ButtonTool10.SharedPropsInternal, "ButtonTool4.SharedPropsInternal")
        ButtonTool10.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool10.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F4
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance11.Image = My.Resources.Resources.ZoomIn
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        resources.ApplyResources(ButtonTool11.SharedPropsInternal, "ButtonTool8.SharedPropsInternal")
        ButtonTool11.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance12.Image = My.Resources.Resources.ZoomOut
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        resources.ApplyResources(ButtonTool12.SharedPropsInternal, "ButtonTool9.SharedPropsInternal")
        ButtonTool12.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance15.Image = My.Resources.Resources.DocView_PageBestFit_16_256
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        resources.ApplyResources(ButtonTool13.SharedPropsInternal, "ButtonTool10.SharedPropsInternal")
        ButtonTool13.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool13.ForceApplyResources = "SharedProps|SharedPropsInternal"
        StateButtonTool3.OptionSetKey = "SyncZoom"
        Appearance16.Image = My.Resources.Resources.ZoomSynched
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        StateButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        resources.ApplyResources(StateButtonTool3.SharedPropsInternal, "StateButtonTool2.SharedPropsInternal")
        StateButtonTool3.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool3.ForceApplyResources = "SharedProps|SharedPropsInternal"
        StateButtonTool4.OptionSetKey = "ShowAllFields"
        Appearance17.Image = My.Resources.Resources.AddonFields_SW_16_256
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        StateButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        resources.ApplyResources(StateButtonTool4.SharedPropsInternal, "StateButtonTool4.SharedPropsInternal")
        StateButtonTool4.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
        StateButtonTool4.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance18.Image = My.Resources.Resources.Help_16_256
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        resources.ApplyResources(ButtonTool14.SharedPropsInternal, "ButtonTool12.SharedPropsInternal")
        ButtonTool14.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool12.SharedProps")
        ButtonTool14.ForceApplyResources = "SharedProps|SharedPropsInternal"
        resources.ApplyResources(Appearance23, "Appearance23")
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        Appearance23.ForceApplyResources = "FontData|"
        LabelTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        resources.ApplyResources(LabelTool3.SharedPropsInternal, "LabelTool2.SharedPropsInternal")
        resources.ApplyResources(LabelTool3.SharedProps, "LabelTool2.SharedProps")
        LabelTool3.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Appearance24.Image = My.Resources.Resources.NextUnresolvedConflict
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance24, "Appearance24")
        Appearance24.ForceApplyResources = "FontData|"
        ButtonTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(ButtonTool15.SharedPropsInternal, "ButtonTool14.SharedPropsInternal")
        ButtonTool15.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ControlContainerTool2.SharedPropsInternal, "ControlContainerTool2.SharedPropsInternal")
        ControlContainerTool2.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(LabelTool4.SharedPropsInternal, "LabelTool3.SharedPropsInternal")
        LabelTool4.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        LabelTool4.ForceApplyResources = "SharedPropsInternal"
        Appearance25.Image = My.Resources.Resources.PreviousUnresolvedConflict
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        resources.ApplyResources(Appearance25, "Appearance25")
        Appearance25.ForceApplyResources = "FontData|"
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
        resources.ApplyResources(ButtonTool16.SharedPropsInternal, "ButtonTool16.SharedPropsInternal")
        ButtonTool16.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, StateButtonTool3, StateButtonTool4, ButtonTool14, LabelTool3, ButtonTool15, ControlContainerTool2, LabelTool4, ButtonTool16})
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
        'ConflictResolutionDialog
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
        Me.Name = "ConflictResolutionDialog"
        Me.ShowInTaskbar = False
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        CType(Me.LeftViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dlgConflictResolution_Fill_Panel.ResumeLayout(False)
        Me.dlgConflictResolution_Fill_Panel.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents LeftViewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents btnDeleteDocumentLeft As System.Windows.Forms.Button
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents btnDeleteDocumentRight As System.Windows.Forms.Button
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
    Friend WithEvents btnClearFieldLeft As System.Windows.Forms.Button
    Friend WithEvents btnClearFieldRight As System.Windows.Forms.Button
    Friend WithEvents lblDeletedLeft As System.Windows.Forms.Label
    Friend WithEvents lblDeletedRight As System.Windows.Forms.Label
    Friend WithEvents lblLeft2 As System.Windows.Forms.Label
    Friend WithEvents lblRight2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents RightViewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents btnClearFieldsLeft As System.Windows.Forms.Button
    Friend WithEvents btnDeleteDocumentsLeft As System.Windows.Forms.Button
    Friend WithEvents btnClearFieldsRight As System.Windows.Forms.Button
    Friend WithEvents btnDeleteDocumentsRight As System.Windows.Forms.Button
End Class
End Namespace
