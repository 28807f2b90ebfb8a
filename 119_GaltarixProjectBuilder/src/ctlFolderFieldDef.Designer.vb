<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFolderFieldDef
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add field")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove field")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add field")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove field")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename field")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tree_FieldsContextMenu")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add field")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove field")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FieldInfo", "")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Field Name", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Definition Class", "")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFolderFieldDef))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 0")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 1")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.utmFieldDefs = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.PanelFieldDefs = New System.Windows.Forms.Panel()
        Me.PanelFieldGrid = New System.Windows.Forms.Panel()
        Me.cmbFields = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.FieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.udsFields = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.panelFieldInfo = New System.Windows.Forms.Panel()
        Me.lblFieldInfo = New System.Windows.Forms.LinkLabel()
        Me._PanelFieldDefs_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelFieldDefs_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelFieldDefs_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me._PanelMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._PanelMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FieldImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.utmFieldDefs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFieldDefs.SuspendLayout()
        Me.PanelFieldGrid.SuspendLayout()
        CType(Me.cmbFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udsFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelFieldInfo.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'utmFieldDefs
        '
        Me.utmFieldDefs.DesignerFlags = 1
        Me.utmFieldDefs.DockWithinContainer = Me.PanelFieldDefs
        Me.utmFieldDefs.ShowFullMenusDelay = 500
        Me.utmFieldDefs.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        UltraToolbar1.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        UltraToolbar2.DockedRow = 0
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(247, 263)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(102, 24)
        resources.ApplyResources(UltraToolbar2, "UltraToolbar2")
        UltraToolbar2.Visible = False
        Me.utmFieldDefs.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        ButtonTool4.SharedProps.AppearancesLarge.Appearance = Appearance6
        Appearance7.Image = resources.GetObject("Appearance7.Image")
        ButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance7
        ButtonTool4.SharedProps.Caption = resources.GetString("resource.Caption1")
        ButtonTool4.SharedProps.Category = resources.GetString("resource.Category")
        Appearance8.Image = resources.GetObject("Appearance8.Image")
        ButtonTool5.SharedProps.AppearancesLarge.Appearance = Appearance8
        Appearance9.Image = resources.GetObject("Appearance9.Image")
        ButtonTool5.SharedProps.AppearancesSmall.Appearance = Appearance9
        ButtonTool5.SharedProps.Caption = resources.GetString("resource.Caption2")
        ButtonTool5.SharedProps.Category = resources.GetString("resource.Category1")
        Appearance10.Image = resources.GetObject("Appearance10.Image")
        ButtonTool6.SharedProps.AppearancesLarge.Appearance = Appearance10
        Appearance11.Image = resources.GetObject("Appearance11.Image")
        ButtonTool6.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool6.SharedProps.Caption = resources.GetString("resource.Caption3")
        ButtonTool6.SharedProps.Category = resources.GetString("resource.Category2")
        PopupMenuTool1.SharedProps.Caption = resources.GetString("resource.Caption4")
        PopupMenuTool1.SharedProps.Category = resources.GetString("resource.Category3")
        ButtonTool9.InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9})
        Appearance12.Image = resources.GetObject("Appearance12.Image")
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool10.SharedProps.Caption = resources.GetString("resource.Caption5")
        ButtonTool10.SharedProps.Category = resources.GetString("resource.Category4")
        Appearance13.Image = resources.GetObject("Appearance13.Image")
        StateButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance13
        StateButtonTool1.SharedProps.Caption = resources.GetString("resource.Caption6")
        StateButtonTool1.SharedProps.Category = resources.GetString("resource.Category5")
        StateButtonTool1.SharedProps.Visible = False
        StateButtonTool2.Checked = True
        StateButtonTool2.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool2.SharedProps.Caption = resources.GetString("resource.Caption7")
        StateButtonTool2.SharedProps.Enabled = False
        StateButtonTool3.Checked = True
        StateButtonTool3.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool3.SharedProps.Caption = resources.GetString("resource.Caption8")
        Me.utmFieldDefs.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6, PopupMenuTool1, ButtonTool10, StateButtonTool1, StateButtonTool2, StateButtonTool3})
        '
        'PanelFieldDefs
        '
        Me.PanelFieldDefs.Controls.Add(Me.PanelFieldGrid)
        Me.PanelFieldDefs.Controls.Add(Me.panelFieldInfo)
        Me.PanelFieldDefs.Controls.Add(Me._PanelFieldDefs_Toolbars_Dock_Area_Left)
        Me.PanelFieldDefs.Controls.Add(Me._PanelFieldDefs_Toolbars_Dock_Area_Right)
        Me.PanelFieldDefs.Controls.Add(Me._PanelFieldDefs_Toolbars_Dock_Area_Top)
        Me.PanelFieldDefs.Controls.Add(Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom)
        resources.ApplyResources(Me.PanelFieldDefs, "PanelFieldDefs")
        Me.PanelFieldDefs.Name = "PanelFieldDefs"
        '
        'PanelFieldGrid
        '
        Me.PanelFieldGrid.Controls.Add(Me.cmbFields)
        Me.PanelFieldGrid.Controls.Add(Me.FieldGrid)
        resources.ApplyResources(Me.PanelFieldGrid, "PanelFieldGrid")
        Me.PanelFieldGrid.Name = "PanelFieldGrid"
        '
        'cmbFields
        '
        Me.cmbFields.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cmbFields.DropDownListWidth = -1
        Me.cmbFields.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cmbFields.LimitToList = True
        resources.ApplyResources(Me.cmbFields, "cmbFields")
        Me.cmbFields.MaxDropDownItems = 32
        Me.cmbFields.Name = "cmbFields"
        Me.cmbFields.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        '
        'FieldGrid
        '
        Me.FieldGrid.DataSource = Me.udsFields
        Appearance1.BackColor = System.Drawing.Color.White
        Me.FieldGrid.DisplayLayout.Appearance = Appearance1
        Me.FieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 373
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 366
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        UltraGridBand1.Header.Caption = resources.GetString("resource.Caption")
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        Me.FieldGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.FieldGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.FieldGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.FieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance2
        Appearance3.BackColor = System.Drawing.Color.FromArgb(89, 135, 214)
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(7, 59, 150)
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance3.FontData.Name = resources.GetString("resource.Name")
        Appearance3.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance3.ForeColor = System.Drawing.Color.White
        Appearance3.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.FieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.FromArgb(89, 135, 214)
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(7, 59, 150)
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.FieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(251, 230, 148)
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(238, 149, 21)
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.FieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance5
        Me.FieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FieldGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FieldGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        resources.ApplyResources(Me.FieldGrid, "FieldGrid")
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        Me.FieldGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'udsFields
        '
        UltraDataColumn2.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
        Me.udsFields.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2})
        '
        'panelFieldInfo
        '
        Me.panelFieldInfo.Controls.Add(Me.lblFieldInfo)
        resources.ApplyResources(Me.panelFieldInfo, "panelFieldInfo")
        Me.panelFieldInfo.Name = "panelFieldInfo"
        '
        'lblFieldInfo
        '
        resources.ApplyResources(Me.lblFieldInfo, "lblFieldInfo")
        Me.lblFieldInfo.Name = "lblFieldInfo"
        '
        '_PanelFieldDefs_Toolbars_Dock_Area_Left
        '
        Me._PanelFieldDefs_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelFieldDefs_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._PanelFieldDefs_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._PanelFieldDefs_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Left, "_PanelFieldDefs_Toolbars_Dock_Area_Left")
        Me._PanelFieldDefs_Toolbars_Dock_Area_Left.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Left"
        Me._PanelFieldDefs_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFieldDefs
        '
        '_PanelFieldDefs_Toolbars_Dock_Area_Right
        '
        Me._PanelFieldDefs_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelFieldDefs_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._PanelFieldDefs_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._PanelFieldDefs_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Right, "_PanelFieldDefs_Toolbars_Dock_Area_Right")
        Me._PanelFieldDefs_Toolbars_Dock_Area_Right.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Right"
        Me._PanelFieldDefs_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFieldDefs
        '
        '_PanelFieldDefs_Toolbars_Dock_Area_Top
        '
        Me._PanelFieldDefs_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelFieldDefs_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._PanelFieldDefs_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._PanelFieldDefs_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Top, "_PanelFieldDefs_Toolbars_Dock_Area_Top")
        Me._PanelFieldDefs_Toolbars_Dock_Area_Top.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Top"
        Me._PanelFieldDefs_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmFieldDefs
        '
        '_PanelFieldDefs_Toolbars_Dock_Area_Bottom
        '
        Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom, "_PanelFieldDefs_Toolbars_Dock_Area_Bottom")
        Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Bottom"
        Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFieldDefs
        '
        'PanelMain
        '
        resources.ApplyResources(Me.PanelMain, "PanelMain")
        Me.PanelMain.Controls.Add(Me.PanelFieldDefs)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Left)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Right)
        Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Bottom)
        Me.PanelMain.Name = "PanelMain"
        '
        '_PanelMain_Toolbars_Dock_Area_Left
        '
        Me._PanelMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._PanelMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._PanelMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Left, "_PanelMain_Toolbars_Dock_Area_Left")
        Me._PanelMain_Toolbars_Dock_Area_Left.Name = "_PanelMain_Toolbars_Dock_Area_Left"
        Me._PanelMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFieldDefs
        '
        '_PanelMain_Toolbars_Dock_Area_Right
        '
        Me._PanelMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._PanelMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._PanelMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Right, "_PanelMain_Toolbars_Dock_Area_Right")
        Me._PanelMain_Toolbars_Dock_Area_Right.Name = "_PanelMain_Toolbars_Dock_Area_Right"
        Me._PanelMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFieldDefs
        '
        '_PanelMain_Toolbars_Dock_Area_Bottom
        '
        Me._PanelMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._PanelMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._PanelMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Bottom, "_PanelMain_Toolbars_Dock_Area_Bottom")
        Me._PanelMain_Toolbars_Dock_Area_Bottom.Name = "_PanelMain_Toolbars_Dock_Area_Bottom"
        Me._PanelMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFieldDefs
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance14, "Appearance14")
        Me.lblHeader.Appearance = Appearance14
        Me.lblHeader.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Name = "lblHeader"
        '
        'FieldImageList
        '
        Me.FieldImageList.ImageStream = CType(resources.GetObject("FieldImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FieldImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.FieldImageList.Images.SetKeyName(0, "")
        Me.FieldImageList.Images.SetKeyName(1, "")
        Me.FieldImageList.Images.SetKeyName(2, "")
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "")
        '
        'ctlFolderFieldDef
        '
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "ctlFolderFieldDef"
        resources.ApplyResources(Me, "$this")
        CType(Me.utmFieldDefs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFieldDefs.ResumeLayout(False)
        Me.PanelFieldGrid.ResumeLayout(False)
        Me.PanelFieldGrid.PerformLayout()
        CType(Me.cmbFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udsFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelFieldInfo.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmFieldDefs As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents PanelFieldDefs As System.Windows.Forms.Panel
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelFieldDefs_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FieldImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelFieldGrid As System.Windows.Forms.Panel
    Friend WithEvents panelFieldInfo As System.Windows.Forms.Panel
    Friend WithEvents lblFieldInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cmbFields As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents udsFields As Infragistics.Win.UltraWinDataSource.UltraDataSource
End Class
