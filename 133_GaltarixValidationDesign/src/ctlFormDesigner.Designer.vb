Partial Class ctlFormDesigner
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Control Designer
    'It can be modified using the Windows Control Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFormDesigner))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SpinEditorButton1 As Infragistics.Win.UltraWinEditors.SpinEditorButton = New Infragistics.Win.UltraWinEditors.SpinEditorButton
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Main")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Tab")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTab")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert Tab")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add Field")
        Dim PopupMenuTool17 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldLabel")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add Viewer")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldGroup")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLabel")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddButton")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDBLookupButton")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontSettings")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Layout1")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Layout2")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("DocViewerVisible")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SelViewerVisible")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Tab Mode")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MainProps")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popCopy")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddButton")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLabel")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MiniViewer")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add Field")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fields")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add Viewer")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Viewers")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Layout1")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Layout2")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popDesignItem")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GroupSelection")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Ungroup")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popMoveToTab")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fields")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Viewers")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GroupSelection")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Auto align groups")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("DocViewerVisible")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("SelViewerVisible")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Tab Mode")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontSettings")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuViewer")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Ungroup")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Tab")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTab")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popTab")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Tab")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTabPopup")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MainProps")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTabPopup")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popMoveToTab")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert Tab")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Tab Left")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Tab Right")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertTabPopup")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MakeTableWidthOpt")
        Dim PopupMenuTool16 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popCopy")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool20 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popFromClass")
        Dim PopupMenuTool18 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popFromInstance")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popFromClass")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popFromInstance")
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddDBLookupButton")
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldLabel")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldLabels")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldLabels")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool15 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddFieldGroup")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldGroup")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldGroup")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft, New System.Guid("5d108900-872a-48b2-88eb-8325c6dd791c"))
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("49ab5edf-3947-4353-94cc-e59ac17763d5"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("5d108900-872a-48b2-88eb-8325c6dd791c"), -1)
        Dim DockAreaPane2 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedRight, New System.Guid("789e1716-4c79-4143-91b8-cca3bb178190"))
        Dim DockableControlPane2 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("c78c32f6-fcea-40de-9946-b39c52bc3d48"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("789e1716-4c79-4143-91b8-cca3bb178190"), -1)
        Dim DockAreaPane3 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft, New System.Guid("8f803b3e-2384-4fef-a7ce-0b14ca38c609"))
        Dim DockableControlPane3 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("2a817c65-7109-478e-ae16-272d8b5f8ad3"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("8f803b3e-2384-4fef-a7ce-0b14ca38c609"), -1)
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Props = New System.Windows.Forms.PropertyGrid
        Me.PanelSelection = New System.Windows.Forms.Panel
        Me.PanelSelectionViewer = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.PanelError2 = New System.Windows.Forms.Panel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblError2 = New Infragistics.Win.Misc.UltraLabel
        Me.PanelInPlaceEdit = New System.Windows.Forms.Panel
        Me.lblFieldName = New Infragistics.Win.Misc.UltraLabel
        Me.lblCurrentField = New Infragistics.Win.Misc.UltraLabel
        Me.txtSelectedField = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.PanelViewer = New System.Windows.Forms.Panel
        Me.DocViewer = New Galtarix.Memphis.Viewer.AxMpsViewer
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.PanelField_Container = New System.Windows.Forms.Panel
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me._PanelField_Container_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelField_Container_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelField_Container_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._PanelField_Container_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UltraDockManager1 = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._ctlFormDesignerUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ctlFormDesignerUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ctlFormDesignerUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ctlFormDesignerUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._ctlFormDesignerAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.DockableWindow2 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.DockableWindow3 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.WindowDockingArea2 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.WindowDockingArea3 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PanelSelection.SuspendLayout()
        Me.PanelSelectionViewer.SuspendLayout()
        Me.PanelError2.SuspendLayout()
        Me.PanelInPlaceEdit.SuspendLayout()
        CType(Me.txtSelectedField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelViewer.SuspendLayout()
        CType(Me.DocViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelField_Container.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockableWindow1.SuspendLayout()
        Me.WindowDockingArea1.SuspendLayout()
        Me.DockableWindow2.SuspendLayout()
        Me.DockableWindow3.SuspendLayout()
        Me.WindowDockingArea2.SuspendLayout()
        Me.WindowDockingArea3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Props
        '
        Me.Props.CommandsBackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Props, "Props")
        Me.Props.Name = "Props"
        Me.Props.ToolbarVisible = False
        Me.Props.ViewBackColor = System.Drawing.Color.White
        '
        'PanelSelection
        '
        Me.PanelSelection.BackColor = System.Drawing.Color.White
        Me.PanelSelection.Controls.Add(Me.PanelSelectionViewer)
        resources.ApplyResources(Me.PanelSelection, "PanelSelection")
        Me.PanelSelection.Name = "PanelSelection"
        '
        'PanelSelectionViewer
        '
        Me.PanelSelectionViewer.BackColor = System.Drawing.Color.White
        Me.PanelSelectionViewer.Controls.Add(Me.Splitter1)
        Me.PanelSelectionViewer.Controls.Add(Me.PanelError2)
        Me.PanelSelectionViewer.Controls.Add(Me.PanelInPlaceEdit)
        resources.ApplyResources(Me.PanelSelectionViewer, "PanelSelectionViewer")
        Me.PanelSelectionViewer.Name = "PanelSelectionViewer"
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        '
        'PanelError2
        '
        Me.PanelError2.Controls.Add(Me.UltraLabel4)
        Me.PanelError2.Controls.Add(Me.lblError2)
        resources.ApplyResources(Me.PanelError2, "PanelError2")
        Me.PanelError2.Name = "PanelError2"
        '
        'UltraLabel4
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance1.ForegroundAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        CType(Appearance1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.UltraLabel4.Appearance = Appearance1
        Me.UltraLabel4.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'lblError2
        '
        resources.ApplyResources(Me.lblError2, "lblError2")
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        CType(Appearance2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.lblError2.Appearance = Appearance2
        Me.lblError2.Name = "lblError2"
        Me.lblError2.Padding = New System.Drawing.Size(4, 4)
        '
        'PanelInPlaceEdit
        '
        Me.PanelInPlaceEdit.Controls.Add(Me.lblFieldName)
        Me.PanelInPlaceEdit.Controls.Add(Me.lblCurrentField)
        Me.PanelInPlaceEdit.Controls.Add(Me.txtSelectedField)
        resources.ApplyResources(Me.PanelInPlaceEdit, "PanelInPlaceEdit")
        Me.PanelInPlaceEdit.Name = "PanelInPlaceEdit"
        '
        'lblFieldName
        '
        resources.ApplyResources(Me.lblFieldName, "lblFieldName")
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        CType(Appearance3, Infragistics.Shared.SubObjectBase).ForceApplyResources = "|FontData"
        Me.lblFieldName.Appearance = Appearance3
        Me.lblFieldName.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFieldName.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.lblFieldName.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.lblFieldName.Name = "lblFieldName"
        '
        'lblCurrentField
        '
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance4.ForegroundAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        CType(Appearance4, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.lblCurrentField.Appearance = Appearance4
        Me.lblCurrentField.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblCurrentField, "lblCurrentField")
        Me.lblCurrentField.Name = "lblCurrentField"
        '
        'txtSelectedField
        '
        resources.ApplyResources(Me.txtSelectedField, "txtSelectedField")
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        CType(Appearance5, Infragistics.Shared.SubObjectBase).ForceApplyResources = "|FontData"
        Me.txtSelectedField.Appearance = Appearance5
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        CType(Appearance6, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        SpinEditorButton1.Appearance = Appearance6
        SpinEditorButton1.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.txtSelectedField.ButtonsRight.Add(SpinEditorButton1)
        Me.txtSelectedField.Name = "txtSelectedField"
        Me.txtSelectedField.TabStop = False
        '
        'PanelViewer
        '
        Me.PanelViewer.Controls.Add(Me.DocViewer)
        resources.ApplyResources(Me.PanelViewer, "PanelViewer")
        Me.PanelViewer.Name = "PanelViewer"
        '
        'DocViewer
        '
        resources.ApplyResources(Me.DocViewer, "DocViewer")
        Me.DocViewer.Name = "DocViewer"
        Me.DocViewer.OcxState = CType(resources.GetObject("DocViewer.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me.PanelField_Container
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(527, 281)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(196, 48)
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        CType(ButtonTool1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        CType(ButtonTool2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        CType(ButtonTool3, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        CType(PopupMenuTool1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool17.SharedProps, "PopupMenuTool17.SharedProps")
        CType(PopupMenuTool17, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
        CType(PopupMenuTool2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        CType(ButtonTool4, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        CType(ButtonTool5, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool49.SharedProps, "ButtonTool49.SharedProps")
        CType(ButtonTool49, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        CType(ButtonTool6, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        CType(ButtonTool7, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        CType(ButtonTool8, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        CType(ButtonTool9, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        CType(ButtonTool10, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        CType(ButtonTool11, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        StateButtonTool1.Checked = True
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        CType(StateButtonTool1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        StateButtonTool2.Checked = True
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        CType(StateButtonTool2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
        CType(ButtonTool12, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        ButtonTool13.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
        CType(ButtonTool13, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool10.SharedProps, "PopupMenuTool10.SharedProps")
        CType(PopupMenuTool10, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, PopupMenuTool1, PopupMenuTool17, PopupMenuTool2, PopupMenuTool3, ButtonTool4, ButtonTool5, ButtonTool49, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, StateButtonTool1, StateButtonTool2, ButtonTool12, ButtonTool13, PopupMenuTool10})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Edge
        UltraToolbar1.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        CType(Appearance7, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance7
        ButtonTool14.SharedProps.Caption = resources.GetString("resource.Caption")
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        CType(Appearance8, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance8
        ButtonTool15.SharedProps.Caption = resources.GetString("resource.Caption1")
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        CType(Appearance9, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool16.SharedProps.AppearancesSmall.Appearance = Appearance9
        ButtonTool16.SharedProps.Caption = resources.GetString("resource.Caption2")
        PopupMenuTool4.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        CType(Appearance10, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        PopupMenuTool4.SharedProps.AppearancesSmall.Appearance = Appearance10
        PopupMenuTool4.SharedProps.Caption = resources.GetString("resource.Caption3")
        PopupMenuTool4.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
        CType(ButtonTool17, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17})
        PopupMenuTool5.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        CType(Appearance11, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        PopupMenuTool5.SharedProps.AppearancesSmall.Appearance = Appearance11
        PopupMenuTool5.SharedProps.Caption = resources.GetString("resource.Caption4")
        PopupMenuTool5.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
        CType(ButtonTool18, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool18})
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        CType(Appearance12, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool19.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool19.SharedProps.Caption = resources.GetString("resource.Caption5")
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        CType(Appearance13, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool20.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool20.SharedProps.Caption = resources.GetString("resource.Caption6")
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        CType(Appearance14, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool21.SharedProps.AppearancesSmall.Appearance = Appearance14
        ButtonTool21.SharedProps.Caption = resources.GetString("resource.Caption7")
        ButtonTool21.SharedProps.Shortcut = System.Windows.Forms.Shortcut.Del
        PopupMenuTool9.SharedProps.Caption = resources.GetString("resource.Caption8")
        resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool23.SharedProps")
        CType(ButtonTool23, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool24.SharedProps, "ButtonTool24.SharedProps")
        CType(ButtonTool24, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool6.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool6.SharedProps")
        CType(PopupMenuTool6, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool22, ButtonTool23, ButtonTool24, PopupMenuTool6})
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        CType(Appearance15, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool25.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool25.SharedProps.Caption = resources.GetString("resource.Caption9")
        Appearance16.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        resources.ApplyResources(Appearance16, "Appearance16")
        CType(Appearance16, Infragistics.Shared.SubObjectBase).ForceApplyResources = ""
        ButtonTool26.SharedProps.AppearancesLarge.AppearanceOnMenu = Appearance16
        Appearance17.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
        resources.ApplyResources(Appearance17, "Appearance17")
        CType(Appearance17, Infragistics.Shared.SubObjectBase).ForceApplyResources = ""
        ButtonTool26.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance17
        ButtonTool26.SharedProps.Caption = resources.GetString("resource.Caption10")
        Appearance18.FontData.BoldAsString = resources.GetString("resource.BoldAsString2")
        resources.ApplyResources(Appearance18, "Appearance18")
        CType(Appearance18, Infragistics.Shared.SubObjectBase).ForceApplyResources = ""
        ButtonTool27.SharedProps.AppearancesLarge.AppearanceOnMenu = Appearance18
        Appearance19.FontData.BoldAsString = resources.GetString("resource.BoldAsString3")
        resources.ApplyResources(Appearance19, "Appearance19")
        CType(Appearance19, Infragistics.Shared.SubObjectBase).ForceApplyResources = ""
        ButtonTool27.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance19
        ButtonTool27.SharedProps.Caption = resources.GetString("resource.Caption11")
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        CType(Appearance20, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool28.SharedProps.AppearancesSmall.Appearance = Appearance20
        ButtonTool28.SharedProps.Caption = resources.GetString("resource.Caption12")
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
        resources.ApplyResources(Appearance21, "Appearance21")
        CType(Appearance21, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool29.SharedProps.AppearancesSmall.Appearance = Appearance21
        ButtonTool29.SharedProps.Caption = resources.GetString("resource.Caption13")
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance22, "Appearance22")
        CType(Appearance22, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool30.SharedProps.AppearancesSmall.Appearance = Appearance22
        ButtonTool30.SharedProps.Caption = resources.GetString("resource.Caption14")
        StateButtonTool3.Checked = True
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance23, "Appearance23")
        CType(Appearance23, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        StateButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance23
        StateButtonTool3.SharedProps.Caption = resources.GetString("resource.Caption15")
        StateButtonTool4.Checked = True
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance24, "Appearance24")
        CType(Appearance24, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance24
        StateButtonTool4.SharedProps.Caption = resources.GetString("resource.Caption16")
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        resources.ApplyResources(Appearance25.FontData, "Appearance25.FontData")
        resources.ApplyResources(Appearance25, "Appearance25")
        CType(Appearance25, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool31.SharedProps.AppearancesSmall.Appearance = Appearance25
        ButtonTool31.SharedProps.Caption = resources.GetString("resource.Caption17")
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        CType(Appearance26, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool32.SharedProps.AppearancesSmall.Appearance = Appearance26
        ButtonTool32.SharedProps.Caption = resources.GetString("resource.Caption18")
        Appearance27.Image = My.Resources.Resources.Properties_16_256
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance27, "Appearance27")
        CType(Appearance27, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool33.SharedProps.AppearancesSmall.Appearance = Appearance27
        ButtonTool33.SharedProps.Caption = resources.GetString("resource.Caption19")
        PopupMenuTool7.SharedProps.Caption = resources.GetString("resource.Caption20")
        resources.ApplyResources(ButtonTool34.SharedProps, "ButtonTool34.SharedProps")
        CType(ButtonTool34, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool34})
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        resources.ApplyResources(Appearance28, "Appearance28")
        CType(Appearance28, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool35.SharedProps.AppearancesSmall.Appearance = Appearance28
        ButtonTool35.SharedProps.Caption = resources.GetString("resource.Caption21")
        Appearance29.Image = My.Resources.Resources.TabNew_16_2561
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        resources.ApplyResources(Appearance29, "Appearance29")
        CType(Appearance29, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool36.SharedProps.AppearancesSmall.Appearance = Appearance29
        ButtonTool36.SharedProps.Caption = resources.GetString("resource.Caption22")
        Appearance30.Image = My.Resources.Resources.TabDelete_16_2561
        resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
        resources.ApplyResources(Appearance30, "Appearance30")
        CType(Appearance30, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool37.SharedProps.AppearancesSmall.Appearance = Appearance30
        ButtonTool37.SharedProps.Caption = resources.GetString("resource.Caption23")
        PopupMenuTool8.SharedProps.Caption = resources.GetString("resource.Caption24")
        resources.ApplyResources(ButtonTool39.SharedProps, "ButtonTool39.SharedProps")
        CType(ButtonTool39, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool38, ButtonTool39})
        Appearance31.Image = My.Resources.Resources.Properties_16_256
        resources.ApplyResources(Appearance31.FontData, "Appearance31.FontData")
        resources.ApplyResources(Appearance31, "Appearance31")
        CType(Appearance31, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool40.SharedProps.AppearancesSmall.Appearance = Appearance31
        ButtonTool40.SharedProps.Caption = resources.GetString("resource.Caption25")
        Appearance32.Image = My.Resources.Resources.TabDelete_16_2561
        resources.ApplyResources(Appearance32.FontData, "Appearance32.FontData")
        resources.ApplyResources(Appearance32, "Appearance32")
        CType(Appearance32, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool41.SharedProps.AppearancesSmall.Appearance = Appearance32
        ButtonTool41.SharedProps.Caption = resources.GetString("resource.Caption26")
        PopupMenuTool11.SharedProps.Caption = resources.GetString("resource.Caption27")
        Appearance33.Image = My.Resources.Resources.TabInsert_16_256
        resources.ApplyResources(Appearance33.FontData, "Appearance33.FontData")
        resources.ApplyResources(Appearance33, "Appearance33")
        CType(Appearance33, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool42.SharedProps.AppearancesSmall.Appearance = Appearance33
        ButtonTool42.SharedProps.Caption = resources.GetString("resource.Caption28")
        ButtonTool43.SharedProps.Caption = resources.GetString("resource.Caption29")
        ButtonTool44.SharedProps.Caption = resources.GetString("resource.Caption30")
        Appearance34.Image = My.Resources.Resources.TabInsert_16_256
        resources.ApplyResources(Appearance34.FontData, "Appearance34.FontData")
        resources.ApplyResources(Appearance34, "Appearance34")
        CType(Appearance34, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool45.SharedProps.AppearancesSmall.Appearance = Appearance34
        ButtonTool45.SharedProps.Caption = resources.GetString("resource.Caption31")
        ButtonTool46.SharedProps.Caption = resources.GetString("resource.Caption32")
        Appearance46.Image = My.Resources.Resources.Copy
        resources.ApplyResources(Appearance46.FontData, "Appearance46.FontData")
        resources.ApplyResources(Appearance46, "Appearance46")
        CType(Appearance46, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        PopupMenuTool16.SharedProps.AppearancesSmall.Appearance = Appearance46
        resources.ApplyResources(PopupMenuTool16.SharedProps, "PopupMenuTool11.SharedProps")
        resources.ApplyResources(PopupMenuTool20.SharedProps, "PopupMenuTool12.SharedProps")
        CType(PopupMenuTool20, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool18.SharedProps, "PopupMenuTool13.SharedProps")
        CType(PopupMenuTool18, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool16.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool20, PopupMenuTool18})
        CType(PopupMenuTool16, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool12.SharedProps, "PopupMenuTool14.SharedProps")
        CType(PopupMenuTool12, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool13.SharedProps, "PopupMenuTool15.SharedProps")
        CType(PopupMenuTool13, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        Appearance47.Image = CType(resources.GetObject("Appearance47.Image"), Object)
        resources.ApplyResources(Appearance47.FontData, "Appearance47.FontData")
        resources.ApplyResources(Appearance47, "Appearance47")
        CType(Appearance47, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool47.SharedProps.AppearancesSmall.Appearance = Appearance47
        resources.ApplyResources(ButtonTool47.SharedProps, "ButtonTool47.SharedProps")
        CType(ButtonTool47, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        Appearance49.Image = My.Resources.Resources.Label
        resources.ApplyResources(Appearance49.FontData, "Appearance49.FontData")
        resources.ApplyResources(Appearance49, "Appearance49")
        CType(Appearance49, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        PopupMenuTool14.SharedProps.AppearancesSmall.Appearance = Appearance49
        resources.ApplyResources(PopupMenuTool14.SharedProps, "PopupMenuTool16.SharedProps")
        resources.ApplyResources(ButtonTool48.SharedProps, "ButtonTool50.SharedProps")
        CType(ButtonTool48, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool48})
        CType(PopupMenuTool14, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        resources.ApplyResources(Appearance48.FontData, "Appearance48.FontData")
        resources.ApplyResources(Appearance48, "Appearance48")
        CType(Appearance48, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        ButtonTool50.SharedProps.AppearancesSmall.Appearance = Appearance48
        resources.ApplyResources(ButtonTool50.SharedProps, "ButtonTool48.SharedProps")
        CType(ButtonTool50, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedProps"
        Appearance50.Image = My.Resources.Resources.FieldGroup
        PopupMenuTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance50
        resources.ApplyResources(PopupMenuTool15.SharedPropsInternal, "PopupMenuTool19.SharedPropsInternal")
        PopupMenuTool15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool51})
        CType(PopupMenuTool15, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedPropsInternal"
        Appearance51.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        ButtonTool52.SharedPropsInternal.AppearancesLarge.AppearanceOnMenu = Appearance51
        Appearance52.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        ButtonTool52.SharedPropsInternal.AppearancesSmall.AppearanceOnMenu = Appearance52
        resources.ApplyResources(ButtonTool52.SharedPropsInternal, "ButtonTool52.SharedPropsInternal")
        CType(ButtonTool52, Infragistics.Shared.SubObjectBase).ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool14, ButtonTool15, ButtonTool16, PopupMenuTool4, PopupMenuTool5, ButtonTool19, ButtonTool20, ButtonTool21, PopupMenuTool9, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, StateButtonTool3, StateButtonTool4, ButtonTool31, ButtonTool32, ButtonTool33, PopupMenuTool7, ButtonTool35, ButtonTool36, ButtonTool37, PopupMenuTool8, ButtonTool40, ButtonTool41, PopupMenuTool11, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, PopupMenuTool16, PopupMenuTool12, PopupMenuTool13, ButtonTool47, PopupMenuTool14, ButtonTool50, PopupMenuTool15, ButtonTool52})
        '
        'PanelField_Container
        '
        Me.PanelField_Container.Controls.Add(Me.UltraTabControl1)
        Me.PanelField_Container.Controls.Add(Me._PanelField_Container_Toolbars_Dock_Area_Left)
        Me.PanelField_Container.Controls.Add(Me._PanelField_Container_Toolbars_Dock_Area_Right)
        Me.PanelField_Container.Controls.Add(Me._PanelField_Container_Toolbars_Dock_Area_Top)
        Me.PanelField_Container.Controls.Add(Me._PanelField_Container_Toolbars_Dock_Area_Bottom)
        resources.ApplyResources(Me.PanelField_Container, "PanelField_Container")
        Me.PanelField_Container.Name = "PanelField_Container"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        resources.ApplyResources(Me.UltraTabControl1, "UltraTabControl1")
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        '_PanelField_Container_Toolbars_Dock_Area_Left
        '
        Me._PanelField_Container_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelField_Container_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelField_Container_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._PanelField_Container_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelField_Container_Toolbars_Dock_Area_Left, "_PanelField_Container_Toolbars_Dock_Area_Left")
        Me._PanelField_Container_Toolbars_Dock_Area_Left.Name = "_PanelField_Container_Toolbars_Dock_Area_Left"
        Me._PanelField_Container_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_PanelField_Container_Toolbars_Dock_Area_Right
        '
        Me._PanelField_Container_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelField_Container_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelField_Container_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._PanelField_Container_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelField_Container_Toolbars_Dock_Area_Right, "_PanelField_Container_Toolbars_Dock_Area_Right")
        Me._PanelField_Container_Toolbars_Dock_Area_Right.Name = "_PanelField_Container_Toolbars_Dock_Area_Right"
        Me._PanelField_Container_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_PanelField_Container_Toolbars_Dock_Area_Top
        '
        Me._PanelField_Container_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelField_Container_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelField_Container_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._PanelField_Container_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelField_Container_Toolbars_Dock_Area_Top, "_PanelField_Container_Toolbars_Dock_Area_Top")
        Me._PanelField_Container_Toolbars_Dock_Area_Top.Name = "_PanelField_Container_Toolbars_Dock_Area_Top"
        Me._PanelField_Container_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_PanelField_Container_Toolbars_Dock_Area_Bottom
        '
        Me._PanelField_Container_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._PanelField_Container_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._PanelField_Container_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._PanelField_Container_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._PanelField_Container_Toolbars_Dock_Area_Bottom, "_PanelField_Container_Toolbars_Dock_Area_Bottom")
        Me._PanelField_Container_Toolbars_Dock_Area_Bottom.Name = "_PanelField_Container_Toolbars_Dock_Area_Bottom"
        Me._PanelField_Container_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PanelField_Container)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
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
        Me.UltraDockManager1.DefaultPaneSettings.DoubleClickAction = Infragistics.Win.UltraWinDock.PaneDoubleClickAction.SlideIn
        DockAreaPane1.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.HorizontalSplit
        DockAreaPane1.DockedBefore = New System.Guid("789e1716-4c79-4143-91b8-cca3bb178190")
        DockableControlPane1.Control = Me.Props
        DockableControlPane1.FlyoutSize = New System.Drawing.Size(187, -1)
        DockableControlPane1.OriginalControlBounds = New System.Drawing.Rectangle(224, 248, 112, 144)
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
        DockableControlPane1.Settings.AllowPin = Infragistics.Win.DefaultableBoolean.[True]
        DockableControlPane1.Settings.AllowResize = Infragistics.Win.DefaultableBoolean.[True]
        DockableControlPane1.Settings.DoubleClickAction = Infragistics.Win.UltraWinDock.PaneDoubleClickAction.SlideIn
        DockableControlPane1.Size = New System.Drawing.Size(100, 100)
        resources.ApplyResources(DockableControlPane1, "DockableControlPane1")
        DockAreaPane1.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane1})
        DockAreaPane1.Size = New System.Drawing.Size(187, 392)
        resources.ApplyResources(DockAreaPane1, "DockAreaPane1")
        DockAreaPane2.DockedBefore = New System.Guid("8f803b3e-2384-4fef-a7ce-0b14ca38c609")
        DockableControlPane2.Control = Me.PanelSelection
        DockableControlPane2.FlyoutSize = New System.Drawing.Size(-1, 97)
        DockableControlPane2.OriginalControlBounds = New System.Drawing.Rectangle(184, 136, 152, 72)
        DockableControlPane2.Size = New System.Drawing.Size(100, 100)
        resources.ApplyResources(DockableControlPane2, "DockableControlPane2")
        DockAreaPane2.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane2})
        DockAreaPane2.Size = New System.Drawing.Size(586, 97)
        DockAreaPane3.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.HorizontalSplit
        DockableControlPane3.Control = Me.PanelViewer
        DockableControlPane3.OriginalControlBounds = New System.Drawing.Rectangle(304, 32, 168, 240)
        DockableControlPane3.Size = New System.Drawing.Size(100, 100)
        resources.ApplyResources(DockableControlPane3, "DockableControlPane3")
        DockAreaPane3.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane3})
        DockAreaPane3.Size = New System.Drawing.Size(281, 292)
        Me.UltraDockManager1.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1, DockAreaPane2, DockAreaPane3})
        Me.UltraDockManager1.HostControl = Me
        Me.UltraDockManager1.ShowDisabledButtons = False
        Me.UltraDockManager1.SplitterBarWidth = 3
        Appearance35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
        resources.ApplyResources(Appearance35, "Appearance35")
        CType(Appearance35, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.UltraDockManager1.UnpinnedTabAreaAppearance = Appearance35
        Me.UltraDockManager1.UnpinnedTabStyle = CType(9, Infragistics.Win.UltraWinTabs.TabStyle)
        Me.UltraDockManager1.UseDefaultContextMenus = False
        '
        '_ctlFormDesignerUnpinnedTabAreaLeft
        '
        resources.ApplyResources(Me._ctlFormDesignerUnpinnedTabAreaLeft, "_ctlFormDesignerUnpinnedTabAreaLeft")
        Me._ctlFormDesignerUnpinnedTabAreaLeft.Name = "_ctlFormDesignerUnpinnedTabAreaLeft"
        Me._ctlFormDesignerUnpinnedTabAreaLeft.Owner = Me.UltraDockManager1
        '
        '_ctlFormDesignerUnpinnedTabAreaRight
        '
        resources.ApplyResources(Me._ctlFormDesignerUnpinnedTabAreaRight, "_ctlFormDesignerUnpinnedTabAreaRight")
        Me._ctlFormDesignerUnpinnedTabAreaRight.Name = "_ctlFormDesignerUnpinnedTabAreaRight"
        Me._ctlFormDesignerUnpinnedTabAreaRight.Owner = Me.UltraDockManager1
        '
        '_ctlFormDesignerUnpinnedTabAreaTop
        '
        resources.ApplyResources(Me._ctlFormDesignerUnpinnedTabAreaTop, "_ctlFormDesignerUnpinnedTabAreaTop")
        Me._ctlFormDesignerUnpinnedTabAreaTop.Name = "_ctlFormDesignerUnpinnedTabAreaTop"
        Me._ctlFormDesignerUnpinnedTabAreaTop.Owner = Me.UltraDockManager1
        '
        '_ctlFormDesignerUnpinnedTabAreaBottom
        '
        resources.ApplyResources(Me._ctlFormDesignerUnpinnedTabAreaBottom, "_ctlFormDesignerUnpinnedTabAreaBottom")
        Me._ctlFormDesignerUnpinnedTabAreaBottom.Name = "_ctlFormDesignerUnpinnedTabAreaBottom"
        Me._ctlFormDesignerUnpinnedTabAreaBottom.Owner = Me.UltraDockManager1
        '
        '_ctlFormDesignerAutoHideControl
        '
        resources.ApplyResources(Me._ctlFormDesignerAutoHideControl, "_ctlFormDesignerAutoHideControl")
        Me._ctlFormDesignerAutoHideControl.Name = "_ctlFormDesignerAutoHideControl"
        Me._ctlFormDesignerAutoHideControl.Owner = Me.UltraDockManager1
        '
        'DockableWindow1
        '
        Me.DockableWindow1.Controls.Add(Me.Props)
        resources.ApplyResources(Me.DockableWindow1, "DockableWindow1")
        Me.DockableWindow1.Name = "DockableWindow1"
        Me.DockableWindow1.Owner = Me.UltraDockManager1
        '
        'WindowDockingArea1
        '
        Me.WindowDockingArea1.Controls.Add(Me.DockableWindow1)
        resources.ApplyResources(Me.WindowDockingArea1, "WindowDockingArea1")
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.Owner = Me.UltraDockManager1
        '
        'DockableWindow2
        '
        Me.DockableWindow2.Controls.Add(Me.PanelSelection)
        resources.ApplyResources(Me.DockableWindow2, "DockableWindow2")
        Me.DockableWindow2.Name = "DockableWindow2"
        Me.DockableWindow2.Owner = Me.UltraDockManager1
        '
        'DockableWindow3
        '
        Me.DockableWindow3.Controls.Add(Me.PanelViewer)
        resources.ApplyResources(Me.DockableWindow3, "DockableWindow3")
        Me.DockableWindow3.Name = "DockableWindow3"
        Me.DockableWindow3.Owner = Me.UltraDockManager1
        '
        'WindowDockingArea2
        '
        Me.WindowDockingArea2.Controls.Add(Me.DockableWindow2)
        resources.ApplyResources(Me.WindowDockingArea2, "WindowDockingArea2")
        Me.WindowDockingArea2.Name = "WindowDockingArea2"
        Me.WindowDockingArea2.Owner = Me.UltraDockManager1
        '
        'WindowDockingArea3
        '
        Me.WindowDockingArea3.Controls.Add(Me.DockableWindow3)
        resources.ApplyResources(Me.WindowDockingArea3, "WindowDockingArea3")
        Me.WindowDockingArea3.Name = "WindowDockingArea3"
        Me.WindowDockingArea3.Owner = Me.UltraDockManager1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'ctlFormDesigner
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me._ctlFormDesignerAutoHideControl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.WindowDockingArea3)
        Me.Controls.Add(Me.WindowDockingArea2)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me._ctlFormDesignerUnpinnedTabAreaTop)
        Me.Controls.Add(Me._ctlFormDesignerUnpinnedTabAreaBottom)
        Me.Controls.Add(Me._ctlFormDesignerUnpinnedTabAreaLeft)
        Me.Controls.Add(Me._ctlFormDesignerUnpinnedTabAreaRight)
        Me.Name = "ctlFormDesigner"
        resources.ApplyResources(Me, "$this")
        Me.PanelSelection.ResumeLayout(False)
        Me.PanelSelectionViewer.ResumeLayout(False)
        Me.PanelError2.ResumeLayout(False)
        Me.PanelInPlaceEdit.ResumeLayout(False)
        CType(Me.txtSelectedField, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelViewer.ResumeLayout(False)
        CType(Me.DocViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelField_Container.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockableWindow1.ResumeLayout(False)
        Me.WindowDockingArea1.ResumeLayout(False)
        Me.DockableWindow2.ResumeLayout(False)
        Me.DockableWindow3.ResumeLayout(False)
        Me.WindowDockingArea2.ResumeLayout(False)
        Me.WindowDockingArea3.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
