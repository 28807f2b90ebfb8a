Partial Class ctlFieldDef
  Inherits System.Windows.Forms.UserControl

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
    Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add field")
    Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove field")
    Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
    Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupFieldType")
    Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FieldInfo")
    Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Field up")
    Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Field down")
    Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
    Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupFieldType")
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Simple field")
    Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Table field")
    Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add field")
    Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove field")
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename field")
    Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Simple field")
    Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group field")
    Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Table field")
    Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tree_FieldsContextMenu")
    Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add field")
    Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove field")
    Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupFieldType")
    Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
    Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
    Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FieldInfo")
    Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuColHeaders")
    Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Field Name")
    Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Definition Class")
    Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Locator")
    Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Field Name")
    Dim StateButtonTool10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Definition Class")
    Dim StateButtonTool11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Locator")
    Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Field up")
    Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Field down")
    Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFieldDef))
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
    Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
    Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
    Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 2")
    Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraDataColumn510 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 0")
    Dim UltraDataColumn511 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 1")
    Dim UltraDataColumn512 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 2")
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
    Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
    Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
    Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 2")
    Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 3")
    Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraDataColumn54 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 0")
    Dim UltraDataColumn55 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 1")
    Dim UltraDataColumn56 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 2")
    Dim UltraDataColumn57 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 3")
    Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
    Dim AddLocatorBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Locator ...")
    Dim DelLocatorBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Locator ...")
    Dim LocatorPropertiesBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LocatorProperties")
    Dim CopyLocatorBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy Locator")
    Dim ExportLocatorBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export Locator")
    Dim ImportLocatorBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import New Locator")
    Dim ImportLocatorBtn1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import Locator")
    Dim MoveLocatorUpBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Locator Up")
    Dim MoveLocatorDownBtn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Locator Down")
    Dim StateButtonTool12 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("LocatorInfo")
    Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
    Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tree_LocatorsContextMenu")
    Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Locator ...")
    Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Locator ...")
    Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Locator ...")
    Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Assign Locator")
    Dim PopupMenuTool21 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tree_LocatorsContextMenu")
    Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Locator ...")
    Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Locator ...")
    Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export Locator")
    Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import New Locator")
    Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LocatorProperties")
    Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LocatorProperties")
    Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export Locator")
    Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import New Locator")
    Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Locator Up")
    Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Move Locator Down")
    Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim StateButtonTool13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("LocatorInfo")
    Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim PopupMenuTool22 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuColHeaders")
    Dim StateButtonTool14 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Locator Name")
    Dim StateButtonTool15 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Definition Class")
    Dim StateButtonTool16 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Method")
    Dim StateButtonTool17 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Error")
    Dim StateButtonTool18 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Locator Name")
    Dim StateButtonTool19 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Definition Class")
    Dim StateButtonTool20 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Method")
    Dim StateButtonTool21 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Error")
    Dim ImportLocatorBtn2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import Locator")
    Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim CopyLocatorBtn1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy Locator")
    Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Me.utmFieldDefs = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
    Me.PanelFieldDefs = New System.Windows.Forms.Panel
    Me.PanelFieldGrid = New System.Windows.Forms.Panel
    Me.cmbFields = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.FieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
    Me.udsFields = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
    Me.panelFieldInfo = New System.Windows.Forms.Panel
    Me.lblFieldInfo = New System.Windows.Forms.LinkLabel
    Me._PanelFieldDefs_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._PanelFieldDefs_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._PanelFieldDefs_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me.LocatorGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
    Me.udsLocators = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
    Me.PanelMain = New System.Windows.Forms.Panel
    Me.panelLocator = New System.Windows.Forms.Panel
    Me.PanelLocatorGrid = New System.Windows.Forms.Panel
    Me.cmbLocators = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.PanelLocatorInfo = New System.Windows.Forms.Panel
    Me.lblLocatorInfo = New System.Windows.Forms.LinkLabel
    Me._panelLocator_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me.utmLocators = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
    Me._panelLocator_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._panelLocator_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._panelLocator_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me.Splitter1 = New System.Windows.Forms.Splitter
    Me._PanelMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._PanelMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._PanelMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me.lblHeader = New Infragistics.Win.Misc.UltraLabel
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
    Me.FieldImageList = New System.Windows.Forms.ImageList(Me.components)
    Me.FieldLocImageList = New System.Windows.Forms.ImageList(Me.components)
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
    CType(Me.utmFieldDefs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelFieldDefs.SuspendLayout()
    Me.PanelFieldGrid.SuspendLayout()
    CType(Me.cmbFields, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.udsFields, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panelFieldInfo.SuspendLayout()
    CType(Me.LocatorGrid, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.udsLocators, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelMain.SuspendLayout()
    Me.panelLocator.SuspendLayout()
    Me.PanelLocatorGrid.SuspendLayout()
    CType(Me.cmbLocators, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelLocatorInfo.SuspendLayout()
    CType(Me.utmLocators, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'utmFieldDefs
    '
    Me.utmFieldDefs.DesignerFlags = 1
    Me.utmFieldDefs.DockWithinContainer = Me.PanelFieldDefs
    Me.utmFieldDefs.ShowFullMenusDelay = 500
    Me.utmFieldDefs.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
    UltraToolbar1.DockedColumn = 0
    UltraToolbar1.DockedRow = 0
    ButtonTool1.InstanceProps.IsFirstInGroup = True
    resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
    ButtonTool1.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
    ButtonTool2.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
    ButtonTool3.ForceApplyResources = "SharedProps"
    resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
    PopupMenuTool1.ForceApplyResources = "SharedProps"
    StateButtonTool1.InstanceProps.IsFirstInGroup = True
    resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
    StateButtonTool1.ForceApplyResources = "SharedProps"
    ButtonTool42.InstanceProps.IsFirstInGroup = True
    resources.ApplyResources(ButtonTool42.SharedProps, "ButtonTool41.SharedProps")
    ButtonTool42.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool43.SharedProps, "ButtonTool42.SharedProps")
    ButtonTool43.ForceApplyResources = "SharedProps"
    UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, PopupMenuTool1, StateButtonTool1, ButtonTool42, ButtonTool43})
    UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
    UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
    UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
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
    resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
    resources.ApplyResources(Appearance6, "Appearance6")
    Appearance6.ForceApplyResources = "FontData|"
    PopupMenuTool3.SharedProps.AppearancesLarge.Appearance = Appearance6
    Appearance7.Image = resources.GetObject("Appearance7.Image")
    resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
    resources.ApplyResources(Appearance7, "Appearance7")
    Appearance7.ForceApplyResources = "FontData|"
    PopupMenuTool3.SharedProps.AppearancesSmall.Appearance = Appearance7
    PopupMenuTool3.SharedProps.Caption = resources.GetString("resource.Caption")
    PopupMenuTool3.SharedProps.Category = resources.GetString("resource.Category")
    resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
    ButtonTool4.ForceApplyResources = "SharedProps"
    resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
    ButtonTool5.ForceApplyResources = "SharedProps"
    PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5})
    Appearance8.Image = resources.GetObject("Appearance8.Image")
    resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
    resources.ApplyResources(Appearance8, "Appearance8")
    Appearance8.ForceApplyResources = "FontData|"
    ButtonTool6.SharedProps.AppearancesLarge.Appearance = Appearance8
    Appearance9.Image = resources.GetObject("Appearance9.Image")
    resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
    resources.ApplyResources(Appearance9, "Appearance9")
    Appearance9.ForceApplyResources = "FontData|"
    ButtonTool6.SharedProps.AppearancesSmall.Appearance = Appearance9
    ButtonTool6.SharedProps.Caption = resources.GetString("resource.Caption1")
    ButtonTool6.SharedProps.Category = resources.GetString("resource.Category1")
    Appearance10.Image = resources.GetObject("Appearance10.Image")
    resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
    resources.ApplyResources(Appearance10, "Appearance10")
    Appearance10.ForceApplyResources = "FontData|"
    ButtonTool7.SharedProps.AppearancesLarge.Appearance = Appearance10
    Appearance11.Image = resources.GetObject("Appearance11.Image")
    resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
    resources.ApplyResources(Appearance11, "Appearance11")
    Appearance11.ForceApplyResources = "FontData|"
    ButtonTool7.SharedProps.AppearancesSmall.Appearance = Appearance11
    ButtonTool7.SharedProps.Caption = resources.GetString("resource.Caption2")
    ButtonTool7.SharedProps.Category = resources.GetString("resource.Category2")
    Appearance12.Image = resources.GetObject("Appearance12.Image")
    resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
    resources.ApplyResources(Appearance12, "Appearance12")
    Appearance12.ForceApplyResources = "FontData|"
    ButtonTool8.SharedProps.AppearancesLarge.Appearance = Appearance12
    Appearance13.Image = resources.GetObject("Appearance13.Image")
    resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
    resources.ApplyResources(Appearance13, "Appearance13")
    Appearance13.ForceApplyResources = "FontData|"
    ButtonTool8.SharedProps.AppearancesSmall.Appearance = Appearance13
    ButtonTool8.SharedProps.Caption = resources.GetString("resource.Caption3")
    ButtonTool8.SharedProps.Category = resources.GetString("resource.Category3")
    Appearance14.Image = resources.GetObject("Appearance14.Image")
    resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
    resources.ApplyResources(Appearance14, "Appearance14")
    Appearance14.ForceApplyResources = "FontData|"
    ButtonTool9.SharedProps.AppearancesLarge.Appearance = Appearance14
    Appearance15.Image = resources.GetObject("Appearance15.Image")
    resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
    resources.ApplyResources(Appearance15, "Appearance15")
    Appearance15.ForceApplyResources = "FontData|"
    ButtonTool9.SharedProps.AppearancesSmall.Appearance = Appearance15
    ButtonTool9.SharedProps.Caption = resources.GetString("resource.Caption4")
    ButtonTool9.SharedProps.Category = resources.GetString("resource.Category4")
    Appearance16.Image = resources.GetObject("Appearance16.Image")
    resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
    resources.ApplyResources(Appearance16, "Appearance16")
    Appearance16.ForceApplyResources = "FontData|"
    ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance16
    ButtonTool10.SharedProps.Caption = resources.GetString("resource.Caption5")
    ButtonTool10.SharedProps.Category = resources.GetString("resource.Category5")
    Appearance17.Image = resources.GetObject("Appearance17.Image")
    resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
    resources.ApplyResources(Appearance17, "Appearance17")
    Appearance17.ForceApplyResources = "FontData|"
    ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance17
    ButtonTool11.SharedProps.Caption = resources.GetString("resource.Caption6")
    ButtonTool11.SharedProps.Category = resources.GetString("resource.Category6")
    PopupMenuTool4.SharedProps.Caption = resources.GetString("resource.Caption7")
    PopupMenuTool4.SharedProps.Category = resources.GetString("resource.Category7")
    ButtonTool14.InstanceProps.IsFirstInGroup = True
    PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool13, New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename field"), PopupMenuTool5, ButtonTool14})
    Appearance18.Image = resources.GetObject("Appearance18.Image")
    resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
    resources.ApplyResources(Appearance18, "Appearance18")
    Appearance18.ForceApplyResources = "FontData|"
    ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance18
    ButtonTool15.SharedProps.Caption = resources.GetString("resource.Caption8")
    ButtonTool15.SharedProps.Category = resources.GetString("resource.Category8")
    Appearance19.Image = resources.GetObject("Appearance19.Image")
    resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
    resources.ApplyResources(Appearance19, "Appearance19")
    Appearance19.ForceApplyResources = "FontData|"
    StateButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance19
    StateButtonTool3.SharedProps.Caption = resources.GetString("resource.Caption9")
    StateButtonTool3.SharedProps.Category = resources.GetString("resource.Category9")
    StateButtonTool3.SharedProps.Visible = False
    PopupMenuTool6.SharedProps.Caption = resources.GetString("resource.Caption10")
    StateButtonTool6.Checked = True
    StateButtonTool6.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    resources.ApplyResources(StateButtonTool6.SharedProps, "StateButtonTool3.SharedProps")
    StateButtonTool6.ForceApplyResources = "SharedProps"
    StateButtonTool7.Checked = True
    StateButtonTool7.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    resources.ApplyResources(StateButtonTool7.SharedProps, "StateButtonTool4.SharedProps")
    StateButtonTool7.ForceApplyResources = "SharedProps"
    StateButtonTool8.Checked = True
    StateButtonTool8.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    resources.ApplyResources(StateButtonTool8.SharedProps, "StateButtonTool5.SharedProps")
    StateButtonTool8.ForceApplyResources = "SharedProps"
    PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool6, StateButtonTool7, StateButtonTool8})
    StateButtonTool9.Checked = True
    StateButtonTool9.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool9.SharedProps.Caption = resources.GetString("resource.Caption11")
    StateButtonTool9.SharedProps.Enabled = False
    StateButtonTool10.Checked = True
    StateButtonTool10.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool10.SharedProps.Caption = resources.GetString("resource.Caption12")
    StateButtonTool11.Checked = True
    StateButtonTool11.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool11.SharedProps.Caption = resources.GetString("resource.Caption13")
    StateButtonTool11.SharedProps.Enabled = False
    Appearance46.Image = resources.GetObject("Appearance46.Image")
    resources.ApplyResources(Appearance46.FontData, "Appearance46.FontData")
    resources.ApplyResources(Appearance46, "Appearance46")
    Appearance46.ForceApplyResources = "FontData|"
    ButtonTool41.SharedProps.AppearancesSmall.Appearance = Appearance46
    resources.ApplyResources(ButtonTool41.SharedProps, "ButtonTool43.SharedProps")
    ButtonTool41.ForceApplyResources = "SharedProps"
    Appearance47.Image = resources.GetObject("Appearance47.Image")
    resources.ApplyResources(Appearance47.FontData, "Appearance47.FontData")
    resources.ApplyResources(Appearance47, "Appearance47")
    Appearance47.ForceApplyResources = "FontData|"
    ButtonTool44.SharedProps.AppearancesSmall.Appearance = Appearance47
    resources.ApplyResources(ButtonTool44.SharedProps, "ButtonTool44.SharedProps")
    ButtonTool44.ForceApplyResources = "SharedProps"
    Me.utmFieldDefs.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool3, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, PopupMenuTool4, ButtonTool15, StateButtonTool3, PopupMenuTool6, StateButtonTool9, StateButtonTool10, StateButtonTool11, ButtonTool41, ButtonTool44})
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
    Me.cmbFields.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
    Me.cmbFields.DropDownListWidth = -1
    Me.cmbFields.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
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
    UltraGridColumn39.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn39.Header.VisiblePosition = 0
    UltraGridColumn39.Width = 110
    UltraGridColumn40.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn40.Header.VisiblePosition = 1
    UltraGridColumn40.Width = 109
    UltraGridColumn41.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn41.Header.VisiblePosition = 2
    UltraGridColumn41.Width = 110
    UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn39, UltraGridColumn40, UltraGridColumn41})
    UltraGridBand2.Header.Caption = ""
    resources.ApplyResources(UltraGridBand2, "UltraGridBand1")
    Me.FieldGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
    Me.FieldGrid.DisplayLayout.MaxRowScrollRegions = 1
    Me.FieldGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
    Me.FieldGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
    Me.FieldGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
    Appearance31.BackColor = System.Drawing.Color.Transparent
    Me.FieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance31
    Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
    Appearance37.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
    Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance37.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
    Appearance37.FontData.Name = resources.GetString("resource.Name")
    Appearance37.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
    Appearance37.ForeColor = System.Drawing.Color.White
    Appearance37.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
    Me.FieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance37
    Appearance40.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
    Appearance40.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
    Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Me.FieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance40
    Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
    Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
    Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Me.FieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance5
    Me.FieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    Me.FieldGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    Me.FieldGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
    resources.ApplyResources(Me.FieldGrid, "FieldGrid")
    Me.FieldGrid.Name = "FieldGrid"
    Me.FieldGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
    Me.FieldGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
    '
    'udsFields
    '
    UltraDataColumn511.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
    Me.udsFields.Band.Columns.AddRange(New Object() {UltraDataColumn510, UltraDataColumn511, UltraDataColumn512})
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
    Me._PanelFieldDefs_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
    Me._PanelFieldDefs_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
    Me._PanelFieldDefs_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Left, "_PanelFieldDefs_Toolbars_Dock_Area_Left")
    Me._PanelFieldDefs_Toolbars_Dock_Area_Left.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Left"
    Me._PanelFieldDefs_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFieldDefs
    '
    '_PanelFieldDefs_Toolbars_Dock_Area_Right
    '
    Me._PanelFieldDefs_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._PanelFieldDefs_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
    Me._PanelFieldDefs_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
    Me._PanelFieldDefs_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Right, "_PanelFieldDefs_Toolbars_Dock_Area_Right")
    Me._PanelFieldDefs_Toolbars_Dock_Area_Right.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Right"
    Me._PanelFieldDefs_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFieldDefs
    '
    '_PanelFieldDefs_Toolbars_Dock_Area_Top
    '
    Me._PanelFieldDefs_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._PanelFieldDefs_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
    Me._PanelFieldDefs_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
    Me._PanelFieldDefs_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Top, "_PanelFieldDefs_Toolbars_Dock_Area_Top")
    Me._PanelFieldDefs_Toolbars_Dock_Area_Top.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Top"
    Me._PanelFieldDefs_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmFieldDefs
    '
    '_PanelFieldDefs_Toolbars_Dock_Area_Bottom
    '
    Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
    Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
    Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom, "_PanelFieldDefs_Toolbars_Dock_Area_Bottom")
    Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.Name = "_PanelFieldDefs_Toolbars_Dock_Area_Bottom"
    Me._PanelFieldDefs_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFieldDefs
    '
    'LocatorGrid
    '
    Me.LocatorGrid.DataSource = Me.udsLocators
    Appearance2.BackColor = System.Drawing.Color.White
    Me.LocatorGrid.DisplayLayout.Appearance = Appearance2
    Me.LocatorGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    resources.ApplyResources(UltraGridBand4, "UltraGridBand2")
    UltraGridColumn50.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn50.Header.VisiblePosition = 0
    UltraGridColumn50.Width = 95
    UltraGridColumn51.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn51.Header.VisiblePosition = 1
    UltraGridColumn51.Width = 94
    UltraGridColumn52.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn52.Header.VisiblePosition = 2
    UltraGridColumn52.Width = 98
    UltraGridColumn53.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn53.Header.VisiblePosition = 3
    UltraGridColumn53.Width = 98
    UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53})
    Me.LocatorGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
    Me.LocatorGrid.DisplayLayout.MaxRowScrollRegions = 1
    Me.LocatorGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
    Me.LocatorGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
    Me.LocatorGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
    Me.LocatorGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
    Appearance3.BackColor = System.Drawing.Color.Transparent
    Me.LocatorGrid.DisplayLayout.Override.CardAreaAppearance = Appearance3
    Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
    Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
    Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance4.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
    Appearance4.FontData.Name = resources.GetString("resource.Name1")
    Appearance4.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints1"), Single)
    Appearance4.ForeColor = System.Drawing.Color.White
    Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
    Me.LocatorGrid.DisplayLayout.Override.HeaderAppearance = Appearance4
    Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
    Appearance21.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
    Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Me.LocatorGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance21
    Me.LocatorGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
    Me.LocatorGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
    Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
    Appearance23.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
    Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Me.LocatorGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance23
    Me.LocatorGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
    Me.LocatorGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
    Me.LocatorGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    Me.LocatorGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    Me.LocatorGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
    resources.ApplyResources(Me.LocatorGrid, "LocatorGrid")
    Me.LocatorGrid.Name = "LocatorGrid"
    Me.LocatorGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
    Me.LocatorGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
    '
    'udsLocators
    '
    UltraDataColumn55.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
    Me.udsLocators.Band.Columns.AddRange(New Object() {UltraDataColumn54, UltraDataColumn55, UltraDataColumn56, UltraDataColumn57})
    '
    'PanelMain
    '
    resources.ApplyResources(Me.PanelMain, "PanelMain")
    Me.PanelMain.Controls.Add(Me.panelLocator)
    Me.PanelMain.Controls.Add(Me.Splitter1)
    Me.PanelMain.Controls.Add(Me.PanelFieldDefs)
    Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Left)
    Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Right)
    Me.PanelMain.Controls.Add(Me._PanelMain_Toolbars_Dock_Area_Bottom)
    Me.PanelMain.Name = "PanelMain"
    '
    'panelLocator
    '
    Me.panelLocator.Controls.Add(Me.PanelLocatorGrid)
    Me.panelLocator.Controls.Add(Me.PanelLocatorInfo)
    Me.panelLocator.Controls.Add(Me._panelLocator_Toolbars_Dock_Area_Left)
    Me.panelLocator.Controls.Add(Me._panelLocator_Toolbars_Dock_Area_Right)
    Me.panelLocator.Controls.Add(Me._panelLocator_Toolbars_Dock_Area_Top)
    Me.panelLocator.Controls.Add(Me._panelLocator_Toolbars_Dock_Area_Bottom)
    resources.ApplyResources(Me.panelLocator, "panelLocator")
    Me.panelLocator.Name = "panelLocator"
    '
    'PanelLocatorGrid
    '
    Me.PanelLocatorGrid.Controls.Add(Me.cmbLocators)
    Me.PanelLocatorGrid.Controls.Add(Me.LocatorGrid)
    resources.ApplyResources(Me.PanelLocatorGrid, "PanelLocatorGrid")
    Me.PanelLocatorGrid.Name = "PanelLocatorGrid"
    '
    'cmbLocators
    '
    Me.cmbLocators.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
    Me.cmbLocators.DropDownListWidth = -1
    Me.cmbLocators.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
    Me.cmbLocators.LimitToList = True
    resources.ApplyResources(Me.cmbLocators, "cmbLocators")
    Me.cmbLocators.MaxDropDownItems = 32
    Me.cmbLocators.Name = "cmbLocators"
    Me.cmbLocators.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
    '
    'PanelLocatorInfo
    '
    Me.PanelLocatorInfo.Controls.Add(Me.lblLocatorInfo)
    resources.ApplyResources(Me.PanelLocatorInfo, "PanelLocatorInfo")
    Me.PanelLocatorInfo.Name = "PanelLocatorInfo"
    '
    'lblLocatorInfo
    '
    resources.ApplyResources(Me.lblLocatorInfo, "lblLocatorInfo")
    Me.lblLocatorInfo.Name = "lblLocatorInfo"
    '
    '_panelLocator_Toolbars_Dock_Area_Left
    '
    Me._panelLocator_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._panelLocator_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
    Me._panelLocator_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
    Me._panelLocator_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._panelLocator_Toolbars_Dock_Area_Left, "_panelLocator_Toolbars_Dock_Area_Left")
    Me._panelLocator_Toolbars_Dock_Area_Left.Name = "_panelLocator_Toolbars_Dock_Area_Left"
    Me._panelLocator_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmLocators
    '
    'utmLocators
    '
    Me.utmLocators.DesignerFlags = 1
    Me.utmLocators.DockWithinContainer = Me.panelLocator
    Me.utmLocators.ShowFullMenusDelay = 500
    Me.utmLocators.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
    UltraToolbar3.DockedColumn = 0
    UltraToolbar3.DockedRow = 0
    AddLocatorBtn.InstanceProps.IsFirstInGroup = True
    ExportLocatorBtn.InstanceProps.IsFirstInGroup = True
    MoveLocatorUpBtn.InstanceProps.IsFirstInGroup = True
    StateButtonTool12.InstanceProps.IsFirstInGroup = True
    UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AddLocatorBtn, DelLocatorBtn, LocatorPropertiesBtn, CopyLocatorBtn, ExportLocatorBtn, ImportLocatorBtn, ImportLocatorBtn1, MoveLocatorUpBtn, MoveLocatorDownBtn, StateButtonTool12})
    UltraToolbar3.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar3.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar3.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar3.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar3.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar3.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar3.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar3.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
    UltraToolbar3.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
    UltraToolbar3.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
    UltraToolbar3.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
    resources.ApplyResources(UltraToolbar3, "UltraToolbar3")
    UltraToolbar4.DockedColumn = 0
    UltraToolbar4.DockedRow = 1
    UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool10})
    resources.ApplyResources(UltraToolbar4, "UltraToolbar4")
    UltraToolbar4.Visible = False
    Me.utmLocators.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar3, UltraToolbar4})
    Appearance25.Image = resources.GetObject("Appearance25.Image")
    ButtonTool16.SharedProps.AppearancesSmall.Appearance = Appearance25
    ButtonTool16.SharedProps.Caption = resources.GetString("resource.Caption14")
    ButtonTool16.SharedProps.Category = resources.GetString("resource.Category10")
    Appearance26.Image = resources.GetObject("Appearance26.Image")
    ButtonTool17.SharedProps.AppearancesSmall.Appearance = Appearance26
    ButtonTool17.SharedProps.Caption = resources.GetString("resource.Caption15")
    ButtonTool17.SharedProps.Category = resources.GetString("resource.Category11")
    ButtonTool18.SharedProps.Caption = resources.GetString("resource.Caption16")
    ButtonTool18.SharedProps.Category = resources.GetString("resource.Category12")
    ButtonTool19.SharedProps.Caption = resources.GetString("resource.Caption17")
    ButtonTool19.SharedProps.Category = resources.GetString("resource.Category13")
    PopupMenuTool21.SharedProps.Caption = resources.GetString("resource.Caption18")
    PopupMenuTool21.SharedProps.Category = resources.GetString("resource.Category14")
    ButtonTool23.InstanceProps.IsFirstInGroup = True
    ButtonTool25.InstanceProps.IsFirstInGroup = True
    PopupMenuTool21.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool20, ButtonTool22, New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Locator ..."), New Infragistics.Win.UltraWinToolbars.ButtonTool("Assign Locator"), ButtonTool23, ButtonTool24, ButtonTool25})
    Appearance28.Image = resources.GetObject("Appearance27.Image")
    ButtonTool26.SharedProps.AppearancesSmall.Appearance = Appearance28
    ButtonTool26.SharedProps.Caption = resources.GetString("resource.Caption19")
    ButtonTool26.SharedProps.Category = resources.GetString("resource.Category15")
    Appearance29.Image = resources.GetObject("Appearance28.Image")
    ButtonTool27.SharedProps.AppearancesSmall.Appearance = Appearance29
    ButtonTool27.SharedProps.Caption = resources.GetString("resource.Caption20")
    ButtonTool27.SharedProps.Category = resources.GetString("resource.Category16")
    Appearance30.Image = resources.GetObject("Appearance29.Image")
    ButtonTool28.SharedProps.AppearancesSmall.Appearance = Appearance30
    ButtonTool28.SharedProps.Caption = resources.GetString("resource.Caption21")
    ButtonTool28.SharedProps.Category = resources.GetString("resource.Category17")
    Appearance32.Image = resources.GetObject("Appearance30.Image")
    ButtonTool29.SharedProps.AppearancesSmall.Appearance = Appearance32
    ButtonTool29.SharedProps.Caption = resources.GetString("resource.Caption22")
    ButtonTool29.SharedProps.Category = resources.GetString("resource.Category18")
    Appearance33.Image = resources.GetObject("Appearance31.Image")
    ButtonTool30.SharedProps.AppearancesSmall.Appearance = Appearance33
    ButtonTool30.SharedProps.Caption = resources.GetString("resource.Caption23")
    ButtonTool30.SharedProps.Category = resources.GetString("resource.Category19")
    Appearance34.Image = resources.GetObject("Appearance32.Image")
    StateButtonTool13.SharedProps.AppearancesSmall.Appearance = Appearance34
    StateButtonTool13.SharedProps.Caption = resources.GetString("resource.Caption24")
    StateButtonTool13.SharedProps.Category = resources.GetString("resource.Category20")
    StateButtonTool13.SharedProps.Visible = False
    PopupMenuTool22.SharedProps.Caption = resources.GetString("resource.Caption25")
    StateButtonTool14.Checked = True
    StateButtonTool14.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool15.Checked = True
    StateButtonTool15.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool16.Checked = True
    StateButtonTool16.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool17.Checked = True
    StateButtonTool17.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    PopupMenuTool22.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool14, StateButtonTool15, StateButtonTool16, StateButtonTool17})
    StateButtonTool18.Checked = True
    StateButtonTool18.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool18.SharedProps.Caption = resources.GetString("resource.Caption26")
    StateButtonTool18.SharedProps.Enabled = False
    StateButtonTool19.Checked = True
    StateButtonTool19.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool19.SharedProps.Caption = resources.GetString("resource.Caption27")
    StateButtonTool20.Checked = True
    StateButtonTool20.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool20.SharedProps.Caption = resources.GetString("resource.Caption28")
    StateButtonTool20.SharedProps.Enabled = False
    StateButtonTool21.Checked = True
    StateButtonTool21.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
    StateButtonTool21.SharedProps.Caption = resources.GetString("resource.Caption29")
    Appearance35.Image = resources.GetObject("Appearance33.Image")
    ImportLocatorBtn2.SharedProps.AppearancesSmall.Appearance = Appearance35
    ImportLocatorBtn2.SharedProps.Caption = resources.GetString("resource.Caption30")
    ImportLocatorBtn2.SharedProps.Category = resources.GetString("resource.Category21")
    Appearance36.Image = resources.GetObject("Appearance34.Image")
    CopyLocatorBtn1.SharedProps.AppearancesSmall.Appearance = Appearance36
    CopyLocatorBtn1.SharedProps.Caption = resources.GetString("resource.Caption31")
    CopyLocatorBtn1.SharedProps.Category = resources.GetString("resource.Category22")
    Me.utmLocators.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, PopupMenuTool21, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, StateButtonTool13, PopupMenuTool22, StateButtonTool18, StateButtonTool19, StateButtonTool20, StateButtonTool21, ImportLocatorBtn2, CopyLocatorBtn1})
    '
    '_panelLocator_Toolbars_Dock_Area_Right
    '
    Me._panelLocator_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._panelLocator_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
    Me._panelLocator_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
    Me._panelLocator_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._panelLocator_Toolbars_Dock_Area_Right, "_panelLocator_Toolbars_Dock_Area_Right")
    Me._panelLocator_Toolbars_Dock_Area_Right.Name = "_panelLocator_Toolbars_Dock_Area_Right"
    Me._panelLocator_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmLocators
    '
    '_panelLocator_Toolbars_Dock_Area_Top
    '
    Me._panelLocator_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._panelLocator_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
    Me._panelLocator_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
    Me._panelLocator_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._panelLocator_Toolbars_Dock_Area_Top, "_panelLocator_Toolbars_Dock_Area_Top")
    Me._panelLocator_Toolbars_Dock_Area_Top.Name = "_panelLocator_Toolbars_Dock_Area_Top"
    Me._panelLocator_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmLocators
    '
    '_panelLocator_Toolbars_Dock_Area_Bottom
    '
    Me._panelLocator_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._panelLocator_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
    Me._panelLocator_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
    Me._panelLocator_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._panelLocator_Toolbars_Dock_Area_Bottom, "_panelLocator_Toolbars_Dock_Area_Bottom")
    Me._panelLocator_Toolbars_Dock_Area_Bottom.Name = "_panelLocator_Toolbars_Dock_Area_Bottom"
    Me._panelLocator_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmLocators
    '
    'Splitter1
    '
    resources.ApplyResources(Me.Splitter1, "Splitter1")
    Me.Splitter1.Name = "Splitter1"
    Me.Splitter1.TabStop = False
    '
    '_PanelMain_Toolbars_Dock_Area_Left
    '
    Me._PanelMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._PanelMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
    Me._PanelMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
    Me._PanelMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Left, "_PanelMain_Toolbars_Dock_Area_Left")
    Me._PanelMain_Toolbars_Dock_Area_Left.Name = "_PanelMain_Toolbars_Dock_Area_Left"
    Me._PanelMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFieldDefs
    '
    '_PanelMain_Toolbars_Dock_Area_Right
    '
    Me._PanelMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._PanelMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
    Me._PanelMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
    Me._PanelMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Right, "_PanelMain_Toolbars_Dock_Area_Right")
    Me._PanelMain_Toolbars_Dock_Area_Right.Name = "_PanelMain_Toolbars_Dock_Area_Right"
    Me._PanelMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFieldDefs
    '
    '_PanelMain_Toolbars_Dock_Area_Bottom
    '
    Me._PanelMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._PanelMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
    Me._PanelMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
    Me._PanelMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me._PanelMain_Toolbars_Dock_Area_Bottom, "_PanelMain_Toolbars_Dock_Area_Bottom")
    Me._PanelMain_Toolbars_Dock_Area_Bottom.Name = "_PanelMain_Toolbars_Dock_Area_Bottom"
    Me._PanelMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFieldDefs
    '
    'lblHeader
    '
    resources.ApplyResources(Me.lblHeader, "lblHeader")
    Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    resources.ApplyResources(Appearance38, "Appearance35")
    Appearance38.ForceApplyResources = ""
    Me.lblHeader.Appearance = Appearance38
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
    'FieldLocImageList
    '
    Me.FieldLocImageList.ImageStream = CType(resources.GetObject("FieldLocImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.FieldLocImageList.TransparentColor = System.Drawing.Color.Transparent
    Me.FieldLocImageList.Images.SetKeyName(0, "")
    Me.FieldLocImageList.Images.SetKeyName(1, "")
    Me.FieldLocImageList.Images.SetKeyName(2, "")
    Me.FieldLocImageList.Images.SetKeyName(3, "")
    '
    'ImageList
    '
    Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList.Images.SetKeyName(0, "")
    '
    'ctlFieldDef
    '
    Me.Controls.Add(Me.PanelMain)
    Me.Controls.Add(Me.lblHeader)
    Me.Name = "ctlFieldDef"
    resources.ApplyResources(Me, "$this")
    CType(Me.utmFieldDefs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelFieldDefs.ResumeLayout(False)
    Me.PanelFieldGrid.ResumeLayout(False)
    Me.PanelFieldGrid.PerformLayout()
    CType(Me.cmbFields, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.udsFields, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panelFieldInfo.ResumeLayout(False)
    CType(Me.LocatorGrid, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.udsLocators, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelMain.ResumeLayout(False)
    Me.panelLocator.ResumeLayout(False)
    Me.PanelLocatorGrid.ResumeLayout(False)
    Me.PanelLocatorGrid.PerformLayout()
    CType(Me.cmbLocators, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelLocatorInfo.ResumeLayout(False)
    CType(Me.utmLocators, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
