<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlInstructions
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("utbMain")
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlInstructions))
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Instruction")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Instruction")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("CMenuInstruction")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuInstruction")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Instruction")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Instruction")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuInstruction")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Instruction")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.utmInstructions = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.Tree_Instructions = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me._PanelMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel
        Me.sfDlg = New System.Windows.Forms.SaveFileDialog
        Me.ofDlg = New System.Windows.Forms.OpenFileDialog
        CType(Me.utmInstructions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.Tree_Instructions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'utmInstructions
        '
        Me.utmInstructions.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.utmInstructions.DesignerFlags = 1
        Me.utmInstructions.DockWithinContainer = Me.PanelMain
        Me.utmInstructions.ShowFullMenusDelay = 500
        Me.utmInstructions.ShowQuickCustomizeButton = False
        Me.utmInstructions.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.[None]
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar1.Text = resources.GetString("UltraToolbar1.Text")
        ButtonTool1.InstanceProps.Caption = resources.GetString("resource.Caption")
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        ButtonTool2.InstanceProps.Caption = resources.GetString("resource.Caption1")
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool1, ButtonTool2, ButtonTool9})
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.ShowInToolbarList = False
        UltraToolbar2.Text = resources.GetString("UltraToolbar2.Text")
        UltraToolbar2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1})
        UltraToolbar2.Visible = False
        Me.utmInstructions.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.utmInstructions.ToolbarSettings.HotTrackAppearance = Appearance7
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance2
        ButtonTool10.SharedProps.Caption = resources.GetString("resource.Caption2")
        ButtonTool10.SharedProps.Category = resources.GetString("resource.Category")
        ButtonTool10.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption")
        ButtonTool10.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription")
        ButtonTool10.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool10.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText")
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool11.SharedProps.Caption = resources.GetString("resource.Caption3")
        ButtonTool11.SharedProps.Category = resources.GetString("resource.Category1")
        ButtonTool11.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption1")
        ButtonTool11.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription1")
        ButtonTool11.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool11.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText1")
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool12.SharedProps.Caption = resources.GetString("resource.Caption4")
        ButtonTool12.SharedProps.Category = resources.GetString("resource.Category2")
        ButtonTool12.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption2")
        ButtonTool12.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription2")
        ButtonTool12.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool12.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText2")
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        ButtonTool13.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool13.SharedProps.Caption = resources.GetString("resource.Caption5")
        ButtonTool13.SharedProps.Category = resources.GetString("resource.Category3")
        ButtonTool13.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption3")
        ButtonTool13.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription3")
        ButtonTool13.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool13.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText3")
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        ButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool14.SharedProps.Caption = resources.GetString("resource.Caption6")
        ButtonTool14.SharedProps.Category = resources.GetString("resource.Category4")
        ButtonTool14.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption4")
        ButtonTool14.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription4")
        ButtonTool14.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool14.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText4")
        PopupMenuTool2.SharedProps.Caption = resources.GetString("resource.Caption7")
        PopupMenuTool2.SharedProps.Category = resources.GetString("resource.Category5")
        PopupMenuTool2.SharedProps.CustomizerCaption = resources.GetString("resource.CustomizerCaption5")
        PopupMenuTool2.SharedProps.CustomizerDescription = resources.GetString("resource.CustomizerDescription5")
        PopupMenuTool2.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText5")
        PopupMenuTool2.SharedProps.Visible = False
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15, ButtonTool16})
        Me.utmInstructions.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, PopupMenuTool2})
        '
        'PanelMain
        '
        Me.PanelMain.AccessibleDescription = resources.GetString("PanelMain.AccessibleDescription")
        Me.PanelMain.AccessibleName = resources.GetString("PanelMain.AccessibleName")
        Me.PanelMain.Anchor = CType(resources.GetObject("PanelMain.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PanelMain.AutoScroll = CType(resources.GetObject("PanelMain.AutoScroll"), Boolean)
        Me.PanelMain.AutoScrollMargin = CType(resources.GetObject("PanelMain.AutoScrollMargin"), System.Drawing.Size)
        Me.PanelMain.AutoScrollMinSize = CType(resources.GetObject("PanelMain.AutoScrollMinSize"), System.Drawing.Size)
        Me.PanelMain.BackgroundImage = CType(resources.GetObject("PanelMain.BackgroundImage"), System.Drawing.Image)
        Me.PanelMain.Controls.Add(Me.Tree_Instructions)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Left)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Right)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Top)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Bottom)
        Me.PanelMain.Dock = CType(resources.GetObject("PanelMain.Dock"), System.Windows.Forms.DockStyle)
        Me.PanelMain.Enabled = CType(resources.GetObject("PanelMain.Enabled"), Boolean)
        Me.PanelMain.Font = CType(resources.GetObject("PanelMain.Font"), System.Drawing.Font)
        Me.PanelMain.ImeMode = CType(resources.GetObject("PanelMain.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PanelMain.Location = CType(resources.GetObject("PanelMain.Location"), System.Drawing.Point)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.RightToLeft = CType(resources.GetObject("PanelMain.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PanelMain.Size = CType(resources.GetObject("PanelMain.Size"), System.Drawing.Size)
        Me.PanelMain.TabIndex = CType(resources.GetObject("PanelMain.TabIndex"), Integer)
        Me.PanelMain.Text = resources.GetString("PanelMain.Text")
        Me.PanelMain.Visible = CType(resources.GetObject("PanelMain.Visible"), Boolean)
        '
        'Tree_Instructions
        '
        Me.Tree_Instructions.AccessibleDescription = resources.GetString("Tree_Instructions.AccessibleDescription")
        Me.Tree_Instructions.AccessibleName = resources.GetString("Tree_Instructions.AccessibleName")
        Me.Tree_Instructions.Anchor = CType(resources.GetObject("Tree_Instructions.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Tree_Instructions.BackgroundImage = CType(resources.GetObject("Tree_Instructions.BackgroundImage"), System.Drawing.Image)
        Me.Tree_Instructions.ContainingControl = Me
        Me.Tree_Instructions.Dock = CType(resources.GetObject("Tree_Instructions.Dock"), System.Windows.Forms.DockStyle)
        Me.Tree_Instructions.ImeMode = CType(resources.GetObject("Tree_Instructions.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Tree_Instructions.Location = CType(resources.GetObject("Tree_Instructions.Location"), System.Drawing.Point)
        Me.Tree_Instructions.Name = "Tree_Instructions"
        Me.Tree_Instructions.OcxState = CType(resources.GetObject("Tree_Instructions.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Tree_Instructions.RightToLeft = CType(resources.GetObject("Tree_Instructions.RightToLeft"), Boolean)
        Me.Tree_Instructions.Size = CType(resources.GetObject("Tree_Instructions.Size"), System.Drawing.Size)
        Me.Tree_Instructions.TabIndex = CType(resources.GetObject("Tree_Instructions.TabIndex"), Integer)
        Me.Tree_Instructions.Text = resources.GetString("Tree_Instructions.Text")
        Me.Tree_Instructions.Visible = CType(resources.GetObject("Tree_Instructions.Visible"), Boolean)
        '
        '_PanelMain_Toolbars_Dock_Area_Left
        '
        Me._PanelMain_Toolbars_Dock_Area_Left.AccessibleDescription = resources.GetString("_PanelMain_Toolbars_Dock_Area_Left.AccessibleDescription")
        Me._PanelMain_Toolbars_Dock_Area_Left.AccessibleName = resources.GetString("_PanelMain_Toolbars_Dock_Area_Left.AccessibleName")
        Me._PanelMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Left.Anchor = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._PanelMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Left.BackgroundImage = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.BackgroundImage"), System.Drawing.Image)
        Me._PanelMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._PanelMain_Toolbars_Dock_Area_Left.Enabled = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.Enabled"), Boolean)
        Me._PanelMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._PanelMain_Toolbars_Dock_Area_Left.ImeMode = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.ImeMode"), System.Windows.Forms.ImeMode)
        Me._PanelMain_Toolbars_Dock_Area_Left.Location = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.Location"), System.Drawing.Point)
        Me._PanelMain_Toolbars_Dock_Area_Left.Name = "_PanelMain_Toolbars_Dock_Area_Left"
        Me._PanelMain_Toolbars_Dock_Area_Left.RightToLeft = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._PanelMain_Toolbars_Dock_Area_Left.Size = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.Size"), System.Drawing.Size)
        Me._PanelMain_Toolbars_Dock_Area_Left.Text = resources.GetString("_PanelMain_Toolbars_Dock_Area_Left.Text")
        Me._PanelMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmInstructions
        Me._PanelMain_Toolbars_Dock_Area_Left.Visible = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Left.Visible"), Boolean)
        '
        '_PanelMain_Toolbars_Dock_Area_Right
        '
        Me._PanelMain_Toolbars_Dock_Area_Right.AccessibleDescription = resources.GetString("_PanelMain_Toolbars_Dock_Area_Right.AccessibleDescription")
        Me._PanelMain_Toolbars_Dock_Area_Right.AccessibleName = resources.GetString("_PanelMain_Toolbars_Dock_Area_Right.AccessibleName")
        Me._PanelMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Right.Anchor = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._PanelMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Right.BackgroundImage = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.BackgroundImage"), System.Drawing.Image)
        Me._PanelMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._PanelMain_Toolbars_Dock_Area_Right.Enabled = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.Enabled"), Boolean)
        Me._PanelMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._PanelMain_Toolbars_Dock_Area_Right.ImeMode = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.ImeMode"), System.Windows.Forms.ImeMode)
        Me._PanelMain_Toolbars_Dock_Area_Right.Location = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.Location"), System.Drawing.Point)
        Me._PanelMain_Toolbars_Dock_Area_Right.Name = "_PanelMain_Toolbars_Dock_Area_Right"
        Me._PanelMain_Toolbars_Dock_Area_Right.RightToLeft = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._PanelMain_Toolbars_Dock_Area_Right.Size = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.Size"), System.Drawing.Size)
        Me._PanelMain_Toolbars_Dock_Area_Right.Text = resources.GetString("_PanelMain_Toolbars_Dock_Area_Right.Text")
        Me._PanelMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmInstructions
        Me._PanelMain_Toolbars_Dock_Area_Right.Visible = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Right.Visible"), Boolean)
        '
        '_PanelMain_Toolbars_Dock_Area_Top
        '
        Me._PanelMain_Toolbars_Dock_Area_Top.AccessibleDescription = resources.GetString("_PanelMain_Toolbars_Dock_Area_Top.AccessibleDescription")
        Me._PanelMain_Toolbars_Dock_Area_Top.AccessibleName = resources.GetString("_PanelMain_Toolbars_Dock_Area_Top.AccessibleName")
        Me._PanelMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Top.Anchor = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._PanelMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Top.BackgroundImage = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.BackgroundImage"), System.Drawing.Image)
        Me._PanelMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._PanelMain_Toolbars_Dock_Area_Top.Enabled = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.Enabled"), Boolean)
        Me._PanelMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._PanelMain_Toolbars_Dock_Area_Top.ImeMode = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.ImeMode"), System.Windows.Forms.ImeMode)
        Me._PanelMain_Toolbars_Dock_Area_Top.Location = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.Location"), System.Drawing.Point)
        Me._PanelMain_Toolbars_Dock_Area_Top.Name = "_PanelMain_Toolbars_Dock_Area_Top"
        Me._PanelMain_Toolbars_Dock_Area_Top.RightToLeft = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._PanelMain_Toolbars_Dock_Area_Top.Size = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.Size"), System.Drawing.Size)
        Me._PanelMain_Toolbars_Dock_Area_Top.Text = resources.GetString("_PanelMain_Toolbars_Dock_Area_Top.Text")
        Me._PanelMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmInstructions
        Me._PanelMain_Toolbars_Dock_Area_Top.Visible = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Top.Visible"), Boolean)
        '
        '_PanelMain_Toolbars_Dock_Area_Bottom
        '
        Me._PanelMain_Toolbars_Dock_Area_Bottom.AccessibleDescription = resources.GetString("_PanelMain_Toolbars_Dock_Area_Bottom.AccessibleDescription")
        Me._PanelMain_Toolbars_Dock_Area_Bottom.AccessibleName = resources.GetString("_PanelMain_Toolbars_Dock_Area_Bottom.AccessibleName")
        Me._PanelMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Anchor = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelMain_Toolbars_Dock_Area_Bottom.BackgroundImage = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.BackgroundImage"), System.Drawing.Image)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Enabled = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.Enabled"), Boolean)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._PanelMain_Toolbars_Dock_Area_Bottom.ImeMode = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.ImeMode"), System.Windows.Forms.ImeMode)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Location = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.Location"), System.Drawing.Point)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Name = "_PanelMain_Toolbars_Dock_Area_Bottom"
        Me._PanelMain_Toolbars_Dock_Area_Bottom.RightToLeft = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Size = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.Size"), System.Drawing.Size)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Text = resources.GetString("_PanelMain_Toolbars_Dock_Area_Bottom.Text")
        Me._PanelMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmInstructions
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Visible = CType(resources.GetObject("_PanelMain_Toolbars_Dock_Area_Bottom.Visible"), Boolean)
        '
        'lblHeader
        '
        Me.lblHeader.AccessibleDescription = resources.GetString("lblHeader.AccessibleDescription")
        Me.lblHeader.AccessibleName = resources.GetString("lblHeader.AccessibleName")
        Me.lblHeader.Anchor = CType(resources.GetObject("lblHeader.Anchor"), System.Windows.Forms.AnchorStyles)
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.lblHeader.Appearance = Appearance8
        Me.lblHeader.AutoSize = CType(resources.GetObject("lblHeader.AutoSize"), Boolean)
        Me.lblHeader.BackgroundImage = CType(resources.GetObject("lblHeader.BackgroundImage"), System.Drawing.Image)
        Me.lblHeader.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblHeader.Dock = CType(resources.GetObject("lblHeader.Dock"), System.Windows.Forms.DockStyle)
        Me.lblHeader.Enabled = CType(resources.GetObject("lblHeader.Enabled"), Boolean)
        Me.lblHeader.Font = CType(resources.GetObject("lblHeader.Font"), System.Drawing.Font)
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.ImeMode = CType(resources.GetObject("lblHeader.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblHeader.Location = CType(resources.GetObject("lblHeader.Location"), System.Drawing.Point)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.RightToLeft = CType(resources.GetObject("lblHeader.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblHeader.Size = CType(resources.GetObject("lblHeader.Size"), System.Drawing.Size)
        Me.lblHeader.TabIndex = CType(resources.GetObject("lblHeader.TabIndex"), Integer)
        Me.lblHeader.Text = resources.GetString("lblHeader.Text")
        Me.lblHeader.Visible = CType(resources.GetObject("lblHeader.Visible"), Boolean)
        '
        'sfDlg
        '
        Me.sfDlg.Filter = resources.GetString("sfDlg.Filter")
        Me.sfDlg.Title = resources.GetString("sfDlg.Title")
        '
        'ofDlg
        '
        Me.ofDlg.Filter = resources.GetString("ofDlg.Filter")
        Me.ofDlg.Title = resources.GetString("ofDlg.Title")
        '
        'ctlInstructions
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.PanelMain)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctlInstructions"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        CType(Me.utmInstructions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.Tree_Instructions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
#End Region


    Friend WithEvents utmInstructions As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents Tree_Instructions As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents sfDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ofDlg As System.Windows.Forms.OpenFileDialog
End Class
