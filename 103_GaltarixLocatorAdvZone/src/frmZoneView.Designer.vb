Partial Class frmZoneView
     Inherits System.Windows.Forms.Form

     <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
          Me.components = New System.ComponentModel.Container
          Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZoneView))
          Dim UltraToolbarsManager1_OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("InsertMode")
          Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
          Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
          Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
          Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevPage")
          Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
          Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
          Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
          Dim StateButtonTool17 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Best Fit", "")
          Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
          Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
          Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Selection Mode", "InsertMode")
          Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddTextZone", "InsertMode")
          Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddOmrZone", "InsertMode")
          Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddOmrGroupZone", "InsertMode")
          Dim StateButtonTool13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddAnchor", "InsertMode")
          Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFO", My.Resources.frmZoneView_lng.TT_Source_Text)
          Dim StateButtonTool12 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("DoRegistration", My.Resources.frmZoneView_lng.TT_Source_Text)
          Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowBW", My.Resources.frmZoneView_lng.TT_Source_Text)
          Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Source")
          Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
          Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupZone")
          Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
          Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
          Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
          Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
          Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
          Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
          Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Selection Mode", "InsertMode")
          Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddTextZone", "InsertMode")
          Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddOmrZone", "InsertMode")
          Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupZone")
          Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
          Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
          Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
          Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
          Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevPage")
          Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
          Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFO", My.Resources.frmZoneView_lng.TT_Source_Text)
          Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ComboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Source")
          Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
          Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
          Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddOmrGroupZone", "InsertMode")
          Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool14 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AddAnchor", "InsertMode")
          Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("DoRegistration", My.Resources.frmZoneView_lng.TT_Source_Text)
          Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Select All")
          Dim StateButtonTool15 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowBW", My.Resources.frmZoneView_lng.TT_Source_Text)
          Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
          Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
          Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Dim StateButtonTool16 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Best Fit", "")
          Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
          Me.frmZoneView_Fill_Panel = New System.Windows.Forms.Panel
          Me.m_Viewer = New Galtarix.Memphis.Viewer.AxMpsViewer
          Me.StatusBar1 = New System.Windows.Forms.StatusBar
          Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
          Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
          Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
          Me._frmZoneView_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
          Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
          Me._frmZoneView_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
          Me._frmZoneView_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
          Me._frmZoneView_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
          Me.frmZoneView_Fill_Panel.SuspendLayout()
          CType(Me.m_Viewer, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
          CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
          Me.SuspendLayout()
          '
          'frmZoneView_Fill_Panel
          '
          Me.frmZoneView_Fill_Panel.Controls.Add(Me.m_Viewer)
          Me.frmZoneView_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
          resources.ApplyResources(Me.frmZoneView_Fill_Panel, "frmZoneView_Fill_Panel")
          Me.frmZoneView_Fill_Panel.Name = "frmZoneView_Fill_Panel"
          '
          'm_Viewer
          '
          resources.ApplyResources(Me.m_Viewer, "m_Viewer")
          Me.m_Viewer.Name = "m_Viewer"
          Me.m_Viewer.OcxState = CType(resources.GetObject("m_Viewer.OcxState"), System.Windows.Forms.AxHost.State)
          '
          'StatusBar1
          '
          resources.ApplyResources(Me.StatusBar1, "StatusBar1")
          Me.StatusBar1.Name = "StatusBar1"
          Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
          Me.StatusBar1.ShowPanels = True
          '
          'StatusBarPanel1
          '
          Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
          resources.ApplyResources(Me.StatusBarPanel1, "StatusBarPanel1")
          '
          'StatusBarPanel2
          '
          resources.ApplyResources(Me.StatusBarPanel2, "StatusBarPanel2")
          '
          'StatusBarPanel3
          '
          resources.ApplyResources(Me.StatusBarPanel3, "StatusBarPanel3")
          '
          '_frmZoneView_Toolbars_Dock_Area_Left
          '
          Me._frmZoneView_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
          Me._frmZoneView_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
          Me._frmZoneView_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
          Me._frmZoneView_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
          resources.ApplyResources(Me._frmZoneView_Toolbars_Dock_Area_Left, "_frmZoneView_Toolbars_Dock_Area_Left")
          Me._frmZoneView_Toolbars_Dock_Area_Left.Name = "_frmZoneView_Toolbars_Dock_Area_Left"
          Me._frmZoneView_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
          '
          'UltraToolbarsManager1
          '
          Me.UltraToolbarsManager1.DesignerFlags = 1
          Me.UltraToolbarsManager1.DockWithinContainer = Me
          Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
          UltraToolbarsManager1_OptionSet1.AllowAllUp = False
          Me.UltraToolbarsManager1.OptionSets.Add(UltraToolbarsManager1_OptionSet1)
          Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
          Me.UltraToolbarsManager1.Style = CType(8, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
          UltraToolbar1.DockedColumn = 0
          UltraToolbar1.DockedRow = 0
          resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
          ButtonTool3.ForceApplyResources = "SharedProps"
          resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
          ButtonTool4.ForceApplyResources = "SharedProps"
          ButtonTool1.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
          ButtonTool1.ForceApplyResources = "SharedProps"
          resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
          ButtonTool2.ForceApplyResources = "SharedProps"
          ButtonTool5.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
          ButtonTool5.ForceApplyResources = "SharedProps"
          resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
          ButtonTool6.ForceApplyResources = "SharedProps"
          ButtonTool22.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
          StateButtonTool1.ForceApplyResources = "SharedProps"
          StateButtonTool2.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
          StateButtonTool2.ForceApplyResources = "SharedProps"
          resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
          StateButtonTool3.ForceApplyResources = "SharedProps"
          resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
          StateButtonTool4.ForceApplyResources = "SharedProps"
          StateButtonTool13.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(StateButtonTool13.SharedProps, "StateButtonTool13.SharedProps")
          StateButtonTool13.ForceApplyResources = "SharedProps"
          StateButtonTool5.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(StateButtonTool5.SharedProps, "StateButtonTool5.SharedProps")
          StateButtonTool5.ForceApplyResources = "SharedProps"
          StateButtonTool12.Checked = True
          resources.ApplyResources(StateButtonTool12.SharedProps, "StateButtonTool12.SharedProps")
          StateButtonTool12.ForceApplyResources = "SharedProps"
          ButtonTool23.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
          ButtonTool23.ForceApplyResources = "SharedProps"
          ComboBoxTool1.InstanceProps.IsFirstInGroup = True
          ComboBoxTool1.InstanceProps.Width = 141
          resources.ApplyResources(ComboBoxTool1.SharedProps, "ComboBoxTool1.SharedProps")
          ComboBoxTool1.ForceApplyResources = "SharedProps"
          ButtonTool8.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
          ButtonTool8.ForceApplyResources = "SharedProps"
          resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
          PopupMenuTool1.ForceApplyResources = "SharedProps"
          UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool1, ButtonTool2, ButtonTool5, ButtonTool6, StateButtonTool17, ButtonTool22, ButtonTool24, StateButtonTool1, StateButtonTool2, StateButtonTool3, StateButtonTool4, StateButtonTool13, StateButtonTool5, StateButtonTool12, ButtonTool23, ComboBoxTool1, ButtonTool8, PopupMenuTool1})
          UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
          UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
          UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
          UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
          UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
          UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[True]
          UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
          UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
          UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
          resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
          Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
          Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
          resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
          resources.ApplyResources(Appearance1, "Appearance1")
          Appearance1.ForceApplyResources = "FontData|"
          ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
          resources.ApplyResources(ButtonTool9.SharedPropsInternal, "ButtonTool9.SharedPropsInternal")
          ButtonTool9.ForceApplyResources = "SharedPropsInternal"
          Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
          resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
          resources.ApplyResources(Appearance2, "Appearance2")
          Appearance2.ForceApplyResources = "FontData|"
          ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
          resources.ApplyResources(ButtonTool10.SharedPropsInternal, "ButtonTool10.SharedPropsInternal")
          ButtonTool10.ForceApplyResources = "SharedPropsInternal"
          Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
          resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
          resources.ApplyResources(Appearance3, "Appearance3")
          Appearance3.ForceApplyResources = "FontData|"
          ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
          resources.ApplyResources(ButtonTool11.SharedPropsInternal, "ButtonTool11.SharedPropsInternal")
          ButtonTool11.ForceApplyResources = "SharedPropsInternal"
          Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
          resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
          resources.ApplyResources(Appearance4, "Appearance4")
          Appearance4.ForceApplyResources = "FontData|"
          ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
          resources.ApplyResources(ButtonTool12.SharedPropsInternal, "ButtonTool12.SharedPropsInternal")
          ButtonTool12.ForceApplyResources = "SharedPropsInternal"
          Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
          resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
          resources.ApplyResources(Appearance26, "Appearance26")
          Appearance26.ForceApplyResources = "FontData|"
          ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
          Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
          resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
          resources.ApplyResources(Appearance7, "Appearance7")
          Appearance7.ForceApplyResources = "FontData|"
          ButtonTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
          resources.ApplyResources(ButtonTool15.SharedPropsInternal, "ButtonTool15.SharedPropsInternal")
          ButtonTool15.ForceApplyResources = "SharedPropsInternal"
          StateButtonTool6.OptionSetKey = "InsertMode"
          Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
          resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
          resources.ApplyResources(Appearance8, "Appearance8")
          Appearance8.ForceApplyResources = "FontData|"
          StateButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
          resources.ApplyResources(StateButtonTool6.SharedPropsInternal, "StateButtonTool6.SharedPropsInternal")
          StateButtonTool6.ForceApplyResources = "SharedPropsInternal"
          StateButtonTool7.OptionSetKey = "InsertMode"
          Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
          resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
          resources.ApplyResources(Appearance9, "Appearance9")
          Appearance9.ForceApplyResources = "FontData|"
          StateButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
          resources.ApplyResources(StateButtonTool7.SharedPropsInternal, "StateButtonTool7.SharedPropsInternal")
          StateButtonTool7.ForceApplyResources = "SharedPropsInternal"
          StateButtonTool8.OptionSetKey = "InsertMode"
          Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
          resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
          resources.ApplyResources(Appearance10, "Appearance10")
          Appearance10.ForceApplyResources = "FontData|"
          StateButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
          resources.ApplyResources(StateButtonTool8.SharedPropsInternal, "StateButtonTool8.SharedPropsInternal")
          StateButtonTool8.ForceApplyResources = "SharedPropsInternal"
          resources.ApplyResources(PopupMenuTool2.SharedPropsInternal, "PopupMenuTool2.SharedPropsInternal")
          PopupMenuTool2.SharedPropsInternal.Visible = False
          resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool16.SharedProps")
          ButtonTool16.ForceApplyResources = "SharedProps"
          ButtonTool17.InstanceProps.IsFirstInGroup = True
          resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
          ButtonTool17.ForceApplyResources = "SharedProps"
          PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool27, ButtonTool28, ButtonTool16, ButtonTool17})
          PopupMenuTool2.ForceApplyResources = "SharedPropsInternal"
          Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
          resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
          resources.ApplyResources(Appearance11, "Appearance11")
          Appearance11.ForceApplyResources = "FontData|"
          ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
          resources.ApplyResources(ButtonTool18.SharedPropsInternal, "ButtonTool18.SharedPropsInternal")
          ButtonTool18.ForceApplyResources = "SharedPropsInternal"
          Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
          resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
          resources.ApplyResources(Appearance12, "Appearance12")
          Appearance12.ForceApplyResources = "FontData|"
          ButtonTool19.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
          resources.ApplyResources(ButtonTool19.SharedPropsInternal, "ButtonTool19.SharedPropsInternal")
          ButtonTool19.ForceApplyResources = "SharedPropsInternal"
          StateButtonTool9.OptionSetKey = My.Resources.frmZoneView_lng.TT_Source_Text
          Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
          resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
          resources.ApplyResources(Appearance13, "Appearance13")
          Appearance13.ForceApplyResources = "FontData|"
          StateButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
          resources.ApplyResources(StateButtonTool9.SharedPropsInternal, "StateButtonTool9.SharedPropsInternal")
          StateButtonTool9.ForceApplyResources = "SharedPropsInternal"
          resources.ApplyResources(ComboBoxTool2.SharedPropsInternal, "ComboBoxTool2.SharedPropsInternal")
          ComboBoxTool2.ValueList = ValueList1
          ComboBoxTool2.ForceApplyResources = "SharedPropsInternal"
          Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
          resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
          resources.ApplyResources(Appearance14, "Appearance14")
          Appearance14.ForceApplyResources = "FontData|"
          ButtonTool20.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
          resources.ApplyResources(ButtonTool20.SharedPropsInternal, "ButtonTool20.SharedPropsInternal")
          ButtonTool20.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
          ButtonTool20.ForceApplyResources = "SharedPropsInternal"
          StateButtonTool10.OptionSetKey = "InsertMode"
          Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
          resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
          resources.ApplyResources(Appearance15, "Appearance15")
          Appearance15.ForceApplyResources = "FontData|"
          StateButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
          resources.ApplyResources(StateButtonTool10.SharedPropsInternal, "StateButtonTool10.SharedPropsInternal")
          StateButtonTool10.ForceApplyResources = "SharedPropsInternal"
          StateButtonTool14.OptionSetKey = "InsertMode"
          Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
          resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
          resources.ApplyResources(Appearance27, "Appearance27")
          Appearance27.ForceApplyResources = "FontData|"
          StateButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
          resources.ApplyResources(StateButtonTool14.SharedPropsInternal, "StateButtonTool14.SharedPropsInternal")
          resources.ApplyResources(StateButtonTool14.SharedProps, "StateButtonTool14.SharedProps")
          StateButtonTool14.ForceApplyResources = "SharedProps|SharedPropsInternal"
          StateButtonTool11.Checked = True
          StateButtonTool11.OptionSetKey = My.Resources.frmZoneView_lng.TT_Source_Text
          Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
          resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
          resources.ApplyResources(Appearance25, "Appearance25")
          Appearance25.ForceApplyResources = "FontData|"
          StateButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
          resources.ApplyResources(StateButtonTool11.SharedPropsInternal, "StateButtonTool11.SharedPropsInternal")
          resources.ApplyResources(StateButtonTool11.SharedProps, "StateButtonTool11.SharedProps")
          StateButtonTool11.ForceApplyResources = "SharedProps|SharedPropsInternal"
          resources.ApplyResources(ButtonTool21.SharedPropsInternal, "ButtonTool21.SharedPropsInternal")
          ButtonTool21.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlA
          resources.ApplyResources(ButtonTool21.SharedProps, "ButtonTool21.SharedProps")
          ButtonTool21.ForceApplyResources = "SharedProps|SharedPropsInternal"
          StateButtonTool15.OptionSetKey = My.Resources.frmZoneView_lng.TT_Source_Text
          Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
          resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
          resources.ApplyResources(Appearance28, "Appearance28")
          Appearance28.ForceApplyResources = "FontData|"
          StateButtonTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
          Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
          resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
          resources.ApplyResources(Appearance29, "Appearance29")
          Appearance29.ForceApplyResources = "FontData|"
          ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
          resources.ApplyResources(ButtonTool25.SharedPropsInternal, "ButtonTool25.SharedPropsInternal")
          ButtonTool25.ForceApplyResources = "SharedPropsInternal"
          Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
          resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
          resources.ApplyResources(Appearance30, "Appearance30")
          Appearance30.ForceApplyResources = "FontData|"
          ButtonTool26.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
          resources.ApplyResources(ButtonTool26.SharedPropsInternal, "ButtonTool26.SharedPropsInternal")
          ButtonTool26.ForceApplyResources = "SharedPropsInternal"
          Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
          resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
          resources.ApplyResources(Appearance31, "Appearance31")
          Appearance31.ForceApplyResources = "FontData|"
          StateButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance31
          resources.ApplyResources(StateButtonTool16.SharedPropsInternal, "StateButtonTool16.SharedPropsInternal")
          StateButtonTool16.ForceApplyResources = "SharedPropsInternal"
          Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool15, StateButtonTool6, StateButtonTool7, StateButtonTool8, PopupMenuTool2, ButtonTool18, ButtonTool19, StateButtonTool9, ComboBoxTool2, ButtonTool20, StateButtonTool10, StateButtonTool14, StateButtonTool11, ButtonTool21, StateButtonTool15, ButtonTool25, ButtonTool26, StateButtonTool16})
          '
          '_frmZoneView_Toolbars_Dock_Area_Right
          '
          Me._frmZoneView_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
          Me._frmZoneView_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
          Me._frmZoneView_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
          Me._frmZoneView_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
          resources.ApplyResources(Me._frmZoneView_Toolbars_Dock_Area_Right, "_frmZoneView_Toolbars_Dock_Area_Right")
          Me._frmZoneView_Toolbars_Dock_Area_Right.Name = "_frmZoneView_Toolbars_Dock_Area_Right"
          Me._frmZoneView_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
          '
          '_frmZoneView_Toolbars_Dock_Area_Top
          '
          Me._frmZoneView_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
          Me._frmZoneView_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
          Me._frmZoneView_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
          Me._frmZoneView_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
          resources.ApplyResources(Me._frmZoneView_Toolbars_Dock_Area_Top, "_frmZoneView_Toolbars_Dock_Area_Top")
          Me._frmZoneView_Toolbars_Dock_Area_Top.Name = "_frmZoneView_Toolbars_Dock_Area_Top"
          Me._frmZoneView_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
          '
          '_frmZoneView_Toolbars_Dock_Area_Bottom
          '
          Me._frmZoneView_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
          Me._frmZoneView_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
          Me._frmZoneView_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
          Me._frmZoneView_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
          resources.ApplyResources(Me._frmZoneView_Toolbars_Dock_Area_Bottom, "_frmZoneView_Toolbars_Dock_Area_Bottom")
          Me._frmZoneView_Toolbars_Dock_Area_Bottom.Name = "_frmZoneView_Toolbars_Dock_Area_Bottom"
          Me._frmZoneView_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
          '
          'frmZoneView
          '
          resources.ApplyResources(Me, "$this")
          Me.BackColor = System.Drawing.SystemColors.Control
          Me.Controls.Add(Me.frmZoneView_Fill_Panel)
          Me.Controls.Add(Me._frmZoneView_Toolbars_Dock_Area_Left)
          Me.Controls.Add(Me._frmZoneView_Toolbars_Dock_Area_Right)
          Me.Controls.Add(Me._frmZoneView_Toolbars_Dock_Area_Bottom)
          Me.Controls.Add(Me.StatusBar1)
          Me.Controls.Add(Me._frmZoneView_Toolbars_Dock_Area_Top)
          Me.KeyPreview = True
          Me.MinimizeBox = False
          Me.Name = "frmZoneView"
          Me.ShowInTaskbar = False
          Me.frmZoneView_Fill_Panel.ResumeLayout(False)
          CType(Me.m_Viewer, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
          CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
          Me.ResumeLayout(False)

     End Sub

End Class
