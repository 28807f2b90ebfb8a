<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFolderPanelDesigner
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedRight, New System.Guid("32997b6d-2d0c-431e-844e-06c8974f5fd2"))
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("d0e5fa78-df8c-46ab-aef3-26340c2aa3b1"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("32997b6d-2d0c-431e-844e-06c8974f5fd2"), -1)
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add Field")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldLabel")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldGroup")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Label")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Button")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Group")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontSettings")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DefaultLayout")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Tab Mode")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MainProps")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add Field")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fields")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add MiniViewer")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Label")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Button")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Group")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fields")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GroupSelection")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Tab Mode")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Ungroup")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popDesignItem")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GroupSelection")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Ungroup")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popMoveToTab")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DefaultLayout")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontSettings")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popMoveToTab")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MainProps")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDBLookupButton")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldLabel")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldLabels")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldLabels")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldGroup")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldGroup")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldGroup")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFolderPanelDesigner))
        Me.Props = New System.Windows.Forms.PropertyGrid()
        Me.UltraDockManager1 = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._ctlFolderPanelDesignerAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.PanelFields = New Galtarix.Validation.Design.DesignerPanel(8)
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WindowDockingArea1.SuspendLayout()
        Me.DockableWindow1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Props
        '
        Me.Props.Location = New System.Drawing.Point(0, 18)
        Me.Props.Name = "Props"
        Me.Props.Size = New System.Drawing.Size(121, 334)
        Me.Props.TabIndex = 5
        Me.Props.ToolbarVisible = False
        '
        'UltraDockManager1
        '
        Me.UltraDockManager1.DefaultPaneSettings.AllowClose = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.DefaultPaneSettings.AllowDockAsTab = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.DefaultPaneSettings.AllowDragging = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.DefaultPaneSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.DefaultPaneSettings.AllowMaximize = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.DefaultPaneSettings.AllowMinimize = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.DefaultPaneSettings.AllowPin = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Control = Me.Props
        DockableControlPane1.FlyoutSize = New System.Drawing.Size(121, -1)
        DockableControlPane1.OriginalControlBounds = New System.Drawing.Rectangle(350, 149, 130, 130)
        DockableControlPane1.Settings.AllowClose = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowDockAsTab = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[True]
        DockableControlPane1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowDragging = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowMaximize = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowMinimize = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowPin = Infragistics.Win.DefaultableBoolean.[False]
        DockableControlPane1.Settings.AllowResize = Infragistics.Win.DefaultableBoolean.[True]
        DockableControlPane1.Settings.DoubleClickAction = Infragistics.Win.UltraWinDock.PaneDoubleClickAction.None
        DockableControlPane1.Size = New System.Drawing.Size(100, 100)
        DockableControlPane1.Text = "Props"
        DockAreaPane1.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane1})
        DockAreaPane1.Size = New System.Drawing.Size(121, 352)
        Me.UltraDockManager1.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1})
        Me.UltraDockManager1.HostControl = Me
        Me.UltraDockManager1.ShowDisabledButtons = False
        Me.UltraDockManager1.SplitterBarWidth = 3
        Me.UltraDockManager1.UnpinnedTabStyle = Infragistics.Win.UltraWinTabs.TabStyle.VisualStudio2005
        Me.UltraDockManager1.UseDefaultContextMenus = False
        '
        '_ctlFolderPanelDesignerUnpinnedTabAreaLeft
        '
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft.Location = New System.Drawing.Point(0, 0)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft.Name = "_ctlFolderPanelDesignerUnpinnedTabAreaLeft"
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft.Owner = Me.UltraDockManager1
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft.Size = New System.Drawing.Size(0, 377)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaLeft.TabIndex = 0
        '
        '_ctlFolderPanelDesignerUnpinnedTabAreaRight
        '
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight.Location = New System.Drawing.Point(660, 0)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight.Name = "_ctlFolderPanelDesignerUnpinnedTabAreaRight"
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight.Owner = Me.UltraDockManager1
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight.Size = New System.Drawing.Size(0, 377)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaRight.TabIndex = 1
        '
        '_ctlFolderPanelDesignerUnpinnedTabAreaTop
        '
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop.Location = New System.Drawing.Point(0, 0)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop.Name = "_ctlFolderPanelDesignerUnpinnedTabAreaTop"
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop.Owner = Me.UltraDockManager1
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop.Size = New System.Drawing.Size(660, 0)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaTop.TabIndex = 2
        '
        '_ctlFolderPanelDesignerUnpinnedTabAreaBottom
        '
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom.Location = New System.Drawing.Point(0, 377)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom.Name = "_ctlFolderPanelDesignerUnpinnedTabAreaBottom"
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom.Owner = Me.UltraDockManager1
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom.Size = New System.Drawing.Size(660, 0)
        Me._ctlFolderPanelDesignerUnpinnedTabAreaBottom.TabIndex = 3
        '
        '_ctlFolderPanelDesignerAutoHideControl
        '
        Me._ctlFolderPanelDesignerAutoHideControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._ctlFolderPanelDesignerAutoHideControl.Location = New System.Drawing.Point(536, 0)
        Me._ctlFolderPanelDesignerAutoHideControl.Name = "_ctlFolderPanelDesignerAutoHideControl"
        Me._ctlFolderPanelDesignerAutoHideControl.Owner = Me.UltraDockManager1
        Me._ctlFolderPanelDesignerAutoHideControl.Size = New System.Drawing.Size(124, 377)
        Me._ctlFolderPanelDesignerAutoHideControl.TabIndex = 4
        '
        'WindowDockingArea1
        '
        Me.WindowDockingArea1.Controls.Add(Me.DockableWindow1)
        Me.WindowDockingArea1.Dock = System.Windows.Forms.DockStyle.Right
        Me.WindowDockingArea1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindowDockingArea1.Location = New System.Drawing.Point(536, 25)
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.Owner = Me.UltraDockManager1
        Me.WindowDockingArea1.Size = New System.Drawing.Size(124, 352)
        Me.WindowDockingArea1.TabIndex = 6
        '
        'DockableWindow1
        '
        Me.DockableWindow1.Controls.Add(Me.Props)
        Me.DockableWindow1.Location = New System.Drawing.Point(3, 0)
        Me.DockableWindow1.Name = "DockableWindow1"
        Me.DockableWindow1.Owner = Me.UltraDockManager1
        Me.DockableWindow1.Size = New System.Drawing.Size(121, 352)
        Me.DockableWindow1.TabIndex = 12
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        UltraToolbar1.DockedRow = 0
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        ButtonTool8.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        UltraToolbar1.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        UltraToolbar1.Settings.ToolOrientation = Infragistics.Win.UltraWinToolbars.ToolOrientation.Vertical
        UltraToolbar1.Text = "UltraToolbar1"
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance1.Image = CType(My.Resources.Resources.Field, Object)
        PopupMenuTool4.SharedProps.AppearancesSmall.Appearance = Appearance1
        PopupMenuTool4.SharedProps.Caption = "Add Field"
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10})
        Appearance2.Image = CType(My.Resources.Resources.Viewer, Object)
        PopupMenuTool5.SharedProps.AppearancesSmall.Appearance = Appearance2
        PopupMenuTool5.SharedProps.Caption = "Add MiniViewer"
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool11.SharedProps.Caption = "Add Label"
        Appearance4.Image = CType(My.Resources.Resources.Button1, Object)
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool12.SharedProps.Caption = "Add Button"
        Appearance5.Image = CType(My.Resources.Resources.Group, Object)
        ButtonTool13.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool13.SharedProps.Caption = "Add Group"
        Appearance6.FontData.BoldAsString = "True"
        ButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool14.SharedProps.Caption = "Fields"
        Appearance7.Image = CType(My.Resources.Resources.Clear16, Object)
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance7
        ButtonTool15.SharedProps.Caption = "Clear"
        Appearance8.Image = CType(My.Resources.Resources.Group, Object)
        ButtonTool16.SharedProps.AppearancesSmall.Appearance = Appearance8
        ButtonTool16.SharedProps.Caption = "GroupSelection"
        Appearance9.Image = CType(My.Resources.Resources.TabMode, Object)
        ButtonTool17.SharedProps.AppearancesSmall.Appearance = Appearance9
        ButtonTool17.SharedProps.Caption = "Tab Mode"
        ButtonTool18.SharedProps.Caption = "Properties"
        ButtonTool19.SharedProps.Caption = "Ungroup"
        PopupMenuTool6.SharedProps.Caption = "popDesignItem"
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool20, ButtonTool21, ButtonTool22, PopupMenuTool7})
        Appearance10.Image = CType(My.Resources.Resources._Default, Object)
        ButtonTool23.SharedProps.AppearancesSmall.Appearance = Appearance10
        ButtonTool23.SharedProps.Caption = "Default Layout"
        Appearance11.Image = CType(My.Resources.Resources.Delete16, Object)
        ButtonTool24.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool24.SharedProps.Caption = "Delete"
        ButtonTool24.SharedProps.Shortcut = System.Windows.Forms.Shortcut.Del
        Appearance12.Image = CType(My.Resources.Resources.Font, Object)
        ButtonTool25.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool25.SharedProps.Caption = "FontSettings"
        PopupMenuTool8.SharedProps.Caption = "popMoveToTab"
        Appearance13.Image = CType(My.Resources.Resources.Properties_16_256, Object)
        ButtonTool26.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool26.SharedProps.Caption = "MainProps"
        Appearance14.Image = CType(My.Resources.Resources.Button1, Object)
        ButtonTool27.SharedProps.AppearancesLarge.Appearance = Appearance14
        Appearance15.Image = CType(My.Resources.Resources.Button, Object)
        ButtonTool27.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool27.SharedProps.Caption = "AddDBLookupButton"
        Appearance16.Image = resources.GetObject("Appearance28.Image")
        PopupMenuTool9.SharedProps.AppearancesSmall.Appearance = Appearance16
        PopupMenuTool9.SharedProps.Caption = "Add Field Label"
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool28})
        Appearance17.FontData.BoldAsString = "True"
        ButtonTool29.SharedProps.AppearancesSmall.Appearance = Appearance17
        ButtonTool29.SharedProps.Caption = "Field Labels"
        Appearance18.Image = CType(My.Resources.Resources.FolderFieldGroup, Object)
        PopupMenuTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        resources.ApplyResources(PopupMenuTool10.SharedPropsInternal, "PopupMenuTool8.SharedPropsInternal")
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool30})
        PopupMenuTool10.ForceApplyResources = "SharedPropsInternal"
        Appearance19.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        ButtonTool31.SharedPropsInternal.AppearancesLarge.AppearanceOnMenu = Appearance19
        Appearance20.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        ButtonTool31.SharedPropsInternal.AppearancesSmall.AppearanceOnMenu = Appearance20
        resources.ApplyResources(ButtonTool31.SharedPropsInternal, "ButtonTool31.SharedPropsInternal")
        ButtonTool31.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool4, PopupMenuTool5, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, PopupMenuTool6, ButtonTool23, ButtonTool24, ButtonTool25, PopupMenuTool8, ButtonTool26, ButtonTool27, PopupMenuTool9, ButtonTool29, PopupMenuTool10, ButtonTool31})
        '
        '_ctlFolderPanelDesigner_Toolbars_Dock_Area_Left
        '
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 25)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.Name = "_ctlFolderPanelDesigner_Toolbars_Dock_Area_Left"
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(34, 352)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ctlFolderPanelDesigner_Toolbars_Dock_Area_Right
        '
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(660, 25)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.Name = "_ctlFolderPanelDesigner_Toolbars_Dock_Area_Right"
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 352)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ctlFolderPanelDesigner_Toolbars_Dock_Area_Top
        '
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.Name = "_ctlFolderPanelDesigner_Toolbars_Dock_Area_Top"
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(660, 25)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom
        '
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 377)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.Name = "_ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom"
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(660, 0)
        Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'PanelFields
        '
        Me.PanelFields.AutoScroll = True
        Me.PanelFields.BackgroundImage = CType(resources.GetObject("PanelFields.BackgroundImage"), System.Drawing.Image)
        Me.PanelFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFields.Location = New System.Drawing.Point(34, 25)
        Me.PanelFields.Name = "PanelFields"
        Me.PanelFields.Size = New System.Drawing.Size(502, 352)
        Me.PanelFields.TabIndex = 7
        '
        'ctlFolderPanelDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me._ctlFolderPanelDesignerAutoHideControl)
        Me.Controls.Add(Me.PanelFields)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom)
        Me.Name = "ctlFolderPanelDesigner"
        Me.Size = New System.Drawing.Size(660, 377)
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WindowDockingArea1.ResumeLayout(False)
        Me.DockableWindow1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraDockManager1 As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents _ctlFolderPanelDesignerUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFolderPanelDesignerUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFolderPanelDesignerUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFolderPanelDesignerUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _ctlFolderPanelDesignerAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents Props As System.Windows.Forms.PropertyGrid
    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents PanelFields As Galtarix.Validation.Design.DesignerPanel
    Friend WithEvents _ctlFolderPanelDesigner_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ctlFolderPanelDesigner_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlFolderPanelDesigner_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlFolderPanelDesigner_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

End Class
