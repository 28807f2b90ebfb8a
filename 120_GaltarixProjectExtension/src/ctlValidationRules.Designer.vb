Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ctlValidationRules
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim _ValidationRulesGrid_UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim _FieldGrid_UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim CtxFieldsTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxFields")
        Dim CtxValRulesTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxValRules")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ValRuleToolbar")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add single field rule")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add multi-field rule")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete validation rule")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Up")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Down")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Down")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlValidationRules))
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Up")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add single field rule")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add multi-field rule")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename validation rule")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete validation rule")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CtxFieldsTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxFields")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add single field rule")
        Dim CtxValRulesTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CtxValRules")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add multi-field rule")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename validation rule")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete validation rule")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Up")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Down")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activate")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Deactivate")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activate")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Deactivate")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.PanelValidationRules = New System.Windows.Forms.Panel()
        Me.ValidationRulesGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PanelFieldDefs = New System.Windows.Forms.Panel()
        Me.FieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.FieldImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelBG = New System.Windows.Forms.Panel()
        Me._ctlValidationRules_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.utmValRules = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ctlValidationRules_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlValidationRules_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel()
        Me.ValRuleImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelMain.SuspendLayout()
        Me.PanelValidationRules.SuspendLayout()
        CType(Me.ValidationRulesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFieldDefs.SuspendLayout()
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBG.SuspendLayout()
        CType(Me.utmValRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.PanelValidationRules)
        Me.PanelMain.Controls.Add(Me.Splitter1)
        Me.PanelMain.Controls.Add(Me.PanelFieldDefs)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 30)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(760, 350)
        Me.PanelMain.TabIndex = 45
        '
        'PanelValidationRules
        '
        Me.PanelValidationRules.Controls.Add(Me.ValidationRulesGrid)
        Me.PanelValidationRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelValidationRules.Location = New System.Drawing.Point(280, 0)
        Me.PanelValidationRules.Name = "PanelValidationRules"
        Me.PanelValidationRules.Size = New System.Drawing.Size(480, 350)
        Me.PanelValidationRules.TabIndex = 2
        '
        'ValidationRulesGrid
        '
        Me.utmValRules.SetContextMenuUltra(Me.ValidationRulesGrid, "CtxValRules")
        Appearance19.BackColor = System.Drawing.Color.White
        Me.ValidationRulesGrid.DisplayLayout.Appearance = Appearance19
        Me.ValidationRulesGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        _ValidationRulesGrid_UltraGridBand2.AddButtonCaption = "DummyBand 1"
        _ValidationRulesGrid_UltraGridBand2.SummaryFooterCaption = "Grand Summaries"
        Me.ValidationRulesGrid.DisplayLayout.BandsSerializer.Add(_ValidationRulesGrid_UltraGridBand2)
        Me.ValidationRulesGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.ValidationRulesGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.ValidationRulesGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.ValidationRulesGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.ValidationRulesGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.Color.Transparent
        Me.ValidationRulesGrid.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance38.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance38.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.FontData.BoldAsString = "True"
        Appearance38.FontData.Name = "Arial"
        Appearance38.FontData.SizeInPoints = 8.0!
        Appearance38.ForeColor = System.Drawing.Color.White
        Appearance38.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.ValidationRulesGrid.DisplayLayout.Override.HeaderAppearance = Appearance38
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.ValidationRulesGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance9
        Me.ValidationRulesGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.ValidationRulesGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.ValidationRulesGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance4
        Me.ValidationRulesGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ValidationRulesGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ValidationRulesGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ValidationRulesGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ValidationRulesGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.ValidationRulesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ValidationRulesGrid.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ValidationRulesGrid.Location = New System.Drawing.Point(0, 0)
        Me.ValidationRulesGrid.Name = "ValidationRulesGrid"
        Me.ValidationRulesGrid.Size = New System.Drawing.Size(480, 350)
        Me.ValidationRulesGrid.TabIndex = 6
        Me.ValidationRulesGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
        Me.ValidationRulesGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(276, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 350)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'PanelFieldDefs
        '
        Me.PanelFieldDefs.Controls.Add(Me.FieldGrid)
        Me.PanelFieldDefs.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelFieldDefs.Location = New System.Drawing.Point(0, 0)
        Me.PanelFieldDefs.Name = "PanelFieldDefs"
        Me.PanelFieldDefs.Size = New System.Drawing.Size(276, 350)
        Me.PanelFieldDefs.TabIndex = 0
        '
        'FieldGrid
        '
        Me.utmValRules.SetContextMenuUltra(Me.FieldGrid, "CtxFields")
        Appearance2.BackColor = System.Drawing.Color.White
        Me.FieldGrid.DisplayLayout.Appearance = Appearance2
        Me.FieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        _FieldGrid_UltraGridBand2.AddButtonCaption = "DummyBand 1"
        _FieldGrid_UltraGridBand2.SummaryFooterCaption = "Grand Summaries"
        Me.FieldGrid.DisplayLayout.BandsSerializer.Add(_FieldGrid_UltraGridBand2)
        Me.FieldGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.FieldGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.FieldGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Me.FieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance28
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance22.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.FontData.BoldAsString = "True"
        Appearance22.FontData.Name = "Arial"
        Appearance22.FontData.SizeInPoints = 8.0!
        Appearance22.ForeColor = System.Drawing.Color.White
        Appearance22.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.FieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance22
        Appearance35.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance35.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.FieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance35
        Me.FieldGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.FieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance3
        Me.FieldGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.FieldGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.FieldGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.FieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FieldGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FieldGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.FieldGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldGrid.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.FieldGrid.Location = New System.Drawing.Point(0, 0)
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.Size = New System.Drawing.Size(276, 350)
        Me.FieldGrid.TabIndex = 5
        Me.FieldGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
        Me.FieldGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'FieldImageList
        '
        Me.FieldImageList.ImageStream = CType(resources.GetObject("FieldImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FieldImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.FieldImageList.Images.SetKeyName(0, "")
        Me.FieldImageList.Images.SetKeyName(1, "")
        Me.FieldImageList.Images.SetKeyName(2, "")
        '
        'PanelBG
        '
        Me.PanelBG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBG.Controls.Add(Me.PanelMain)
        Me.PanelBG.Controls.Add(Me._ctlValidationRules_Toolbars_Dock_Area_Left)
        Me.PanelBG.Controls.Add(Me._ctlValidationRules_Toolbars_Dock_Area_Right)
        Me.PanelBG.Controls.Add(Me._ctlValidationRules_Toolbars_Dock_Area_Top)
        Me.PanelBG.Controls.Add(Me._ctlValidationRules_Toolbars_Dock_Area_Bottom)
        Me.PanelBG.Location = New System.Drawing.Point(0, 20)
        Me.PanelBG.Name = "PanelBG"
        Me.PanelBG.Size = New System.Drawing.Size(760, 380)
        Me.PanelBG.TabIndex = 46
        '
        '_ctlValidationRules_Toolbars_Dock_Area_Left
        '
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 30)
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.Name = "_ctlValidationRules_Toolbars_Dock_Area_Left"
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 350)
        Me._ctlValidationRules_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmValRules
        '
        'utmValRules
        '
        Me.utmValRules.DesignerFlags = 0
        Me.utmValRules.DockWithinContainer = Me
        Me.utmValRules.ShowFullMenusDelay = 500
        Me.utmValRules.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {CtxFieldsTool1, CtxValRulesTool1})
        UltraToolbar1.Text = "MainMenu"
        UltraToolbar1.Visible = False
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        ButtonTool17.InstanceProps.IsFirstInGroup = True
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool9, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18})
        UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar2.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar2.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        UltraToolbar2.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        UltraToolbar2.Text = "ValRuleToolbar"
        Me.utmValRules.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Appearance10.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool19.SharedProps.AppearancesSmall.Appearance = Appearance10
        ButtonTool19.SharedProps.Caption = "Move Down"
        Appearance11.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool2.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool2.SharedProps.Caption = "Move Up"
        Appearance12.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool3.SharedProps.Caption = "Add single-field rule"
        Appearance13.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool10.SharedProps.Caption = "Add multi-field rule"
        ButtonTool11.SharedProps.Caption = "Rename validation rule"
        Appearance14.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance14
        ButtonTool12.SharedProps.Caption = "Delete validation rule"
        Appearance15.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool13.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool13.SharedProps.Caption = "Properties"
        CtxFieldsTool2.SharedProps.Caption = "CtxFields"
        CtxFieldsTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        CtxValRulesTool2.SharedProps.Caption = "CtxValRules"
        ButtonTool6.InstanceProps.IsFirstInGroup = True
        ButtonTool14.InstanceProps.IsFirstInGroup = True
        ButtonTool22.InstanceProps.IsFirstInGroup = True
        CtxValRulesTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool14, ButtonTool21, ButtonTool22, ButtonTool23})
        ButtonTool24.SharedProps.Caption = "Activate"
        ButtonTool25.SharedProps.Caption = "Deactivate"
        Me.utmValRules.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19, ButtonTool2, ButtonTool3, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, CtxFieldsTool2, CtxValRulesTool2, ButtonTool24, ButtonTool25})
        '
        '_ctlValidationRules_Toolbars_Dock_Area_Right
        '
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(760, 30)
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.Name = "_ctlValidationRules_Toolbars_Dock_Area_Right"
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 350)
        Me._ctlValidationRules_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmValRules
        '
        '_ctlValidationRules_Toolbars_Dock_Area_Top
        '
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.Name = "_ctlValidationRules_Toolbars_Dock_Area_Top"
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(760, 30)
        Me._ctlValidationRules_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmValRules
        '
        '_ctlValidationRules_Toolbars_Dock_Area_Bottom
        '
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 380)
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.Name = "_ctlValidationRules_Toolbars_Dock_Area_Bottom"
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(760, 0)
        Me._ctlValidationRules_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmValRules
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblHeader.Appearance = Appearance6
        Me.lblHeader.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(760, 20)
        Me.lblHeader.TabIndex = 44
        Me.lblHeader.Text = "Validation Rules"
        '
        'ValRuleImageList
        '
        Me.ValRuleImageList.ImageStream = CType(resources.GetObject("ValRuleImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ValRuleImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ValRuleImageList.Images.SetKeyName(0, "")
        Me.ValRuleImageList.Images.SetKeyName(1, "")
        Me.ValRuleImageList.Images.SetKeyName(2, "")
        Me.ValRuleImageList.Images.SetKeyName(3, "")
        '
        'ctlValidationRules
        '
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.PanelBG)
        Me.Name = "ctlValidationRules"
        Me.Size = New System.Drawing.Size(760, 400)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelValidationRules.ResumeLayout(False)
        CType(Me.ValidationRulesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFieldDefs.ResumeLayout(False)
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBG.ResumeLayout(False)
        CType(Me.utmValRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents PanelBG As System.Windows.Forms.Panel
	Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ValidationRulesGrid As Infragistics.Win.UltraWinGrid.UltraGrid

    Friend WithEvents FieldImageList As System.Windows.Forms.ImageList
    Friend WithEvents PanelFieldDefs As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelValidationRules As System.Windows.Forms.Panel
    Friend WithEvents _ctlValidationRules_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlValidationRules_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlValidationRules_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlValidationRules_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmValRules As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ValRuleImageList As System.Windows.Forms.ImageList
#End Region
End Class
