<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTableSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ModelTree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ModelTree_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ModelTree_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ModelTree_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ModelTree_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ModelTree_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ColumnTree_Panel As System.Windows.Forms.Panel
    Friend WithEvents ctlTableSettings_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents ColumnTree_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ColumnTree_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ColumnTree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents LanguagePackageTree_Panel As System.Windows.Forms.Panel
    Friend WithEvents LanguagePackageTree_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _LanguagePackageTree_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _LanguagePackageTree_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _LanguagePackageTree_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmModels As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents utmColumns As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents utmLPs As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents LPTree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents grpModels As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpColumns As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpLPs As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlTableSettings))
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar2")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ModelTree = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ModelTree_Panel = New System.Windows.Forms.Panel
        Me._ModelTree_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmModels = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ModelTree_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ModelTree_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ColumnTree_Panel = New System.Windows.Forms.Panel
        Me.ColumnTree_Panel_Fill_Panel = New System.Windows.Forms.Panel
        Me.ColumnTree = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmColumns = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ctlTableSettings_Fill_Panel = New System.Windows.Forms.Panel
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grpModels = New Infragistics.Win.Misc.UltraGroupBox
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.grpColumns = New Infragistics.Win.Misc.UltraGroupBox
        Me.grpLPs = New Infragistics.Win.Misc.UltraGroupBox
        Me.LanguagePackageTree_Panel = New System.Windows.Forms.Panel
        Me.LanguagePackageTree_Panel_Fill_Panel = New System.Windows.Forms.Panel
        Me.LPTree = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmLPs = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.ModelTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ModelTree_Panel.SuspendLayout()
        CType(Me.utmModels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColumnTree_Panel.SuspendLayout()
        Me.ColumnTree_Panel_Fill_Panel.SuspendLayout()
        CType(Me.ColumnTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlTableSettings_Fill_Panel.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grpModels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpModels.SuspendLayout()
        CType(Me.grpColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColumns.SuspendLayout()
        CType(Me.grpLPs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLPs.SuspendLayout()
        Me.LanguagePackageTree_Panel.SuspendLayout()
        Me.LanguagePackageTree_Panel_Fill_Panel.SuspendLayout()
        CType(Me.LPTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utmLPs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ModelTree
        '
        resources.ApplyResources(Me.ModelTree, "ModelTree")
        Me.ModelTree.Name = "ModelTree"
        Me.ModelTree.OcxState = CType(resources.GetObject("ModelTree.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'ModelTree_Panel
        '
        Me.ModelTree_Panel.Controls.Add(Me.ModelTree)
        Me.ModelTree_Panel.Controls.Add(Me._ModelTree_Panel_Toolbars_Dock_Area_Left)
        Me.ModelTree_Panel.Controls.Add(Me._ModelTree_Panel_Toolbars_Dock_Area_Right)
        Me.ModelTree_Panel.Controls.Add(Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom)
        Me.ModelTree_Panel.Controls.Add(Me._ModelTree_Panel_Toolbars_Dock_Area_Top)
        resources.ApplyResources(Me.ModelTree_Panel, "ModelTree_Panel")
        Me.ModelTree_Panel.Name = "ModelTree_Panel"
        '
        '_ModelTree_Panel_Toolbars_Dock_Area_Left
        '
        Me._ModelTree_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ModelTree_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ModelTree_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ModelTree_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ModelTree_Panel_Toolbars_Dock_Area_Left, "_ModelTree_Panel_Toolbars_Dock_Area_Left")
        Me._ModelTree_Panel_Toolbars_Dock_Area_Left.Name = "_ModelTree_Panel_Toolbars_Dock_Area_Left"
        Me._ModelTree_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmModels
        '
        'utmModels
        '
        Me.utmModels.DesignerFlags = 1
        Me.utmModels.DockWithinContainer = Me.ModelTree_Panel
        Me.utmModels.ShowFullMenusDelay = 500
        Me.utmModels.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(453, 264)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(102, 23)
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = CType(1, Infragistics.Win.UltraWinToolbars.GrabHandleStyle)
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.utmModels.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        resources.ApplyResources(ButtonTool4.SharedPropsInternal, "ButtonTool4.SharedPropsInternal")
        ButtonTool4.ForceApplyResources = "SharedPropsInternal"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        resources.ApplyResources(ButtonTool5.SharedPropsInternal, "ButtonTool5.SharedPropsInternal")
        ButtonTool5.ForceApplyResources = "SharedPropsInternal"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        resources.ApplyResources(ButtonTool6.SharedPropsInternal, "ButtonTool6.SharedPropsInternal")
        ButtonTool6.ForceApplyResources = "SharedPropsInternal"
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        resources.ApplyResources(ButtonTool7.SharedPropsInternal, "ButtonTool7.SharedPropsInternal")
        ButtonTool7.ForceApplyResources = "SharedPropsInternal"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        resources.ApplyResources(ButtonTool8.SharedPropsInternal, "ButtonTool8.SharedPropsInternal")
        ButtonTool8.ForceApplyResources = "SharedPropsInternal"
        Me.utmModels.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        '
        '_ModelTree_Panel_Toolbars_Dock_Area_Right
        '
        Me._ModelTree_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ModelTree_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ModelTree_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ModelTree_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ModelTree_Panel_Toolbars_Dock_Area_Right, "_ModelTree_Panel_Toolbars_Dock_Area_Right")
        Me._ModelTree_Panel_Toolbars_Dock_Area_Right.Name = "_ModelTree_Panel_Toolbars_Dock_Area_Right"
        Me._ModelTree_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmModels
        '
        '_ModelTree_Panel_Toolbars_Dock_Area_Top
        '
        Me._ModelTree_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ModelTree_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ModelTree_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ModelTree_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ModelTree_Panel_Toolbars_Dock_Area_Top, "_ModelTree_Panel_Toolbars_Dock_Area_Top")
        Me._ModelTree_Panel_Toolbars_Dock_Area_Top.Name = "_ModelTree_Panel_Toolbars_Dock_Area_Top"
        Me._ModelTree_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmModels
        '
        '_ModelTree_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom, "_ModelTree_Panel_Toolbars_Dock_Area_Bottom")
        Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom.Name = "_ModelTree_Panel_Toolbars_Dock_Area_Bottom"
        Me._ModelTree_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmModels
        '
        'ColumnTree_Panel
        '
        Me.ColumnTree_Panel.Controls.Add(Me.ColumnTree_Panel_Fill_Panel)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Left)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Right)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom)
        Me.ColumnTree_Panel.Controls.Add(Me._ColumnTree_Panel_Toolbars_Dock_Area_Top)
        resources.ApplyResources(Me.ColumnTree_Panel, "ColumnTree_Panel")
        Me.ColumnTree_Panel.Name = "ColumnTree_Panel"
        '
        'ColumnTree_Panel_Fill_Panel
        '
        Me.ColumnTree_Panel_Fill_Panel.Controls.Add(Me.ColumnTree)
        Me.ColumnTree_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ColumnTree_Panel_Fill_Panel, "ColumnTree_Panel_Fill_Panel")
        Me.ColumnTree_Panel_Fill_Panel.Name = "ColumnTree_Panel_Fill_Panel"
        '
        'ColumnTree
        '
        resources.ApplyResources(Me.ColumnTree, "ColumnTree")
        Me.ColumnTree.Name = "ColumnTree"
        Me.ColumnTree.OcxState = CType(resources.GetObject("ColumnTree.OcxState"), System.Windows.Forms.AxHost.State)
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Left
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Left, "_ColumnTree_Panel_Toolbars_Dock_Area_Left")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Left"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmColumns
        '
        'utmColumns
        '
        Me.utmColumns.DesignerFlags = 1
        Me.utmColumns.DockWithinContainer = Me.ColumnTree_Panel
        Me.utmColumns.ShowFullMenusDelay = 500
        Me.utmColumns.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        UltraToolbar2.DockedRow = 0
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10, ButtonTool11})
        UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar2.Settings.GrabHandleStyle = CType(1, Infragistics.Win.UltraWinToolbars.GrabHandleStyle)
        resources.ApplyResources(UltraToolbar2, "UltraToolbar2")
        Me.utmColumns.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar2})
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        resources.ApplyResources(ButtonTool12.SharedPropsInternal, "ButtonTool12.SharedPropsInternal")
        ButtonTool12.ForceApplyResources = "SharedPropsInternal"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        resources.ApplyResources(ButtonTool13.SharedPropsInternal, "ButtonTool13.SharedPropsInternal")
        ButtonTool13.ForceApplyResources = "SharedPropsInternal"
        Appearance8.Image = Global.Galtarix.ProjectExtension.My.Resources.Localization
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        resources.ApplyResources(ButtonTool14.SharedPropsInternal, "ButtonTool14.SharedPropsInternal")
        ButtonTool14.ForceApplyResources = "SharedPropsInternal"
        Me.utmColumns.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool13, ButtonTool14})
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Right
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Right, "_ColumnTree_Panel_Toolbars_Dock_Area_Right")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Right"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmColumns
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Top
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Top, "_ColumnTree_Panel_Toolbars_Dock_Area_Top")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Top"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmColumns
        '
        '_ColumnTree_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom, "_ColumnTree_Panel_Toolbars_Dock_Area_Bottom")
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.Name = "_ColumnTree_Panel_Toolbars_Dock_Area_Bottom"
        Me._ColumnTree_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmColumns
        '
        'ctlTableSettings_Fill_Panel
        '
        Me.ctlTableSettings_Fill_Panel.Controls.Add(Me.PanelMain)
        Me.ctlTableSettings_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ctlTableSettings_Fill_Panel, "ctlTableSettings_Fill_Panel")
        Me.ctlTableSettings_Fill_Panel.Name = "ctlTableSettings_Fill_Panel"
        '
        'PanelMain
        '
        resources.ApplyResources(Me.PanelMain, "PanelMain")
        Me.PanelMain.Controls.Add(Me.Panel1)
        Me.PanelMain.Controls.Add(Me.Splitter2)
        Me.PanelMain.Controls.Add(Me.Splitter1)
        Me.PanelMain.Controls.Add(Me.grpColumns)
        Me.PanelMain.Controls.Add(Me.grpLPs)
        Me.PanelMain.Name = "PanelMain"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpModels)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'grpModels
        '
        Me.grpModels.Controls.Add(Me.ModelTree_Panel)
        resources.ApplyResources(Me.grpModels, "grpModels")
        Me.grpModels.Name = "grpModels"
        Me.grpModels.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'Splitter2
        '
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        '
        'grpColumns
        '
        Me.grpColumns.Controls.Add(Me.ColumnTree_Panel)
        resources.ApplyResources(Me.grpColumns, "grpColumns")
        Me.grpColumns.Name = "grpColumns"
        Me.grpColumns.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'grpLPs
        '
        Me.grpLPs.Controls.Add(Me.LanguagePackageTree_Panel)
        resources.ApplyResources(Me.grpLPs, "grpLPs")
        Me.grpLPs.Name = "grpLPs"
        Me.grpLPs.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'LanguagePackageTree_Panel
        '
        Me.LanguagePackageTree_Panel.Controls.Add(Me.LanguagePackageTree_Panel_Fill_Panel)
        Me.LanguagePackageTree_Panel.Controls.Add(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left)
        Me.LanguagePackageTree_Panel.Controls.Add(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right)
        Me.LanguagePackageTree_Panel.Controls.Add(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom)
        Me.LanguagePackageTree_Panel.Controls.Add(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top)
        resources.ApplyResources(Me.LanguagePackageTree_Panel, "LanguagePackageTree_Panel")
        Me.LanguagePackageTree_Panel.Name = "LanguagePackageTree_Panel"
        '
        'LanguagePackageTree_Panel_Fill_Panel
        '
        Me.LanguagePackageTree_Panel_Fill_Panel.Controls.Add(Me.LPTree)
        Me.LanguagePackageTree_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.LanguagePackageTree_Panel_Fill_Panel, "LanguagePackageTree_Panel_Fill_Panel")
        Me.LanguagePackageTree_Panel_Fill_Panel.Name = "LanguagePackageTree_Panel_Fill_Panel"
        '
        'LPTree
        '
        resources.ApplyResources(Me.LPTree, "LPTree")
        Me.LPTree.Name = "LPTree"
        Me.LPTree.OcxState = CType(resources.GetObject("LPTree.OcxState"), System.Windows.Forms.AxHost.State)
        '
        '_LanguagePackageTree_Panel_Toolbars_Dock_Area_Left
        '
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left, "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Left")
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left.Name = "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Left"
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmLPs
        '
        'utmLPs
        '
        Me.utmLPs.DesignerFlags = 1
        Me.utmLPs.DockWithinContainer = Me.LanguagePackageTree_Panel
        Me.utmLPs.ShowFullMenusDelay = 500
        Me.utmLPs.ShowQuickCustomizeButton = False
        Me.utmLPs.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar3.DockedColumn = 0
        UltraToolbar3.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        UltraToolbar3.DockedRow = 0
        UltraToolbar3.FloatingLocation = New System.Drawing.Point(232, 461)
        UltraToolbar3.FloatingSize = New System.Drawing.Size(112, 46)
        resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool27.SharedProps")
        ButtonTool15.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool28.SharedProps")
        ButtonTool16.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool29.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15, ButtonTool16, ButtonTool17})
        UltraToolbar3.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar3.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar3.Settings.GrabHandleStyle = CType(1, Infragistics.Win.UltraWinToolbars.GrabHandleStyle)
        UltraToolbar3.ShowInToolbarList = False
        UltraToolbar4.DockedColumn = 0
        UltraToolbar4.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        UltraToolbar4.DockedRow = 0
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool25.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool19.SharedProps, "ButtonTool26.SharedProps")
        ButtonTool19.ForceApplyResources = "SharedProps"
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool18, ButtonTool19})
        UltraToolbar4.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar4.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar4.Settings.GrabHandleStyle = CType(1, Infragistics.Win.UltraWinToolbars.GrabHandleStyle)
        UltraToolbar4.ShowInToolbarList = False
        Me.utmLPs.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar3, UltraToolbar4})
        Me.utmLPs.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        ButtonTool20.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        resources.ApplyResources(ButtonTool20.SharedPropsInternal, "ButtonTool20.SharedPropsInternal")
        ButtonTool20.ForceApplyResources = "SharedPropsInternal"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        ButtonTool21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        resources.ApplyResources(ButtonTool21.SharedPropsInternal, "ButtonTool21.SharedPropsInternal")
        ButtonTool21.ForceApplyResources = "SharedPropsInternal"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        ButtonTool22.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        resources.ApplyResources(ButtonTool22.SharedPropsInternal, "ButtonTool22.SharedPropsInternal")
        ButtonTool22.ForceApplyResources = "SharedPropsInternal"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        ButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        resources.ApplyResources(ButtonTool23.SharedPropsInternal, "ButtonTool23.SharedPropsInternal")
        ButtonTool23.ForceApplyResources = "SharedPropsInternal"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        resources.ApplyResources(ButtonTool24.SharedPropsInternal, "ButtonTool24.SharedPropsInternal")
        ButtonTool24.ForceApplyResources = "SharedPropsInternal"
        Me.utmLPs.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24})
        '
        '_LanguagePackageTree_Panel_Toolbars_Dock_Area_Right
        '
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right, "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Right")
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right.Name = "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Right"
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmLPs
        '
        '_LanguagePackageTree_Panel_Toolbars_Dock_Area_Top
        '
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top, "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Top")
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top.Name = "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Top"
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmLPs
        '
        '_LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom, "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom")
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom.Name = "_LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom"
        Me._LanguagePackageTree_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmLPs
        '
        'ctlTableSettings
        '
        Me.Controls.Add(Me.ctlTableSettings_Fill_Panel)
        Me.Name = "ctlTableSettings"
        resources.ApplyResources(Me, "$this")
        CType(Me.ModelTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ModelTree_Panel.ResumeLayout(False)
        CType(Me.utmModels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnTree_Panel.ResumeLayout(False)
        Me.ColumnTree_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.ColumnTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlTableSettings_Fill_Panel.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.grpModels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpModels.ResumeLayout(False)
        CType(Me.grpColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColumns.ResumeLayout(False)
        CType(Me.grpLPs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLPs.ResumeLayout(False)
        Me.LanguagePackageTree_Panel.ResumeLayout(False)
        Me.LanguagePackageTree_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.LPTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utmLPs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

End Class
