Partial Class dlgEditDocument
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dlgEditDocument_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _dlgEditDocument_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgEditDocument_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgEditDocument_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgEditDocument_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmEdit As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents iglStatusbar As System.Windows.Forms.ImageList
    Friend WithEvents usbEditDocument As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents CtlDocEditor1 As ctlDocEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgEditDocument))
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("HighlightMode")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainToolbar")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndExit")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ValidateDocument")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingFolder")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Field")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Field")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear current field")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear all fields")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("No Highlighting", "HighlightMode")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Results", "HighlightMode")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowKeywords", "HighlightMode")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom In")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom Out")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndExit")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ValidateDocument")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingFolder")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndExit")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Field")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Field")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear current field")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear all fields")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetKeywords")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear current field")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear all fields")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom In")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom Out")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("No Highlighting", "HighlightMode")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Results", "HighlightMode")
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowKeywords", "HighlightMode")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom In")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Zoom Out")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Best Fit")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Zoom")
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Field")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Field")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("No Highlighting", "HighlightMode")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Display Results", "HighlightMode")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First Page")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last Page")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddToTrainingFolder")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ValidateDocument")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExecuteOCR")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousDocument")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDocument")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowKeywords", "HighlightMode")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetKeywords")
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.dlgEditDocument_Fill_Panel = New System.Windows.Forms.Panel()
        Me.CtlDocEditor1 = New Galtarix.ProjectExtension.ctlDocEditor()
        Me.iglStatusbar = New System.Windows.Forms.ImageList(Me.components)
        Me._dlgEditDocument_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.utmEdit = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._dlgEditDocument_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._dlgEditDocument_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.usbEditDocument = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.dlgEditDocument_Fill_Panel.SuspendLayout()
        CType(Me.utmEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.usbEditDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dlgEditDocument_Fill_Panel
        '
        Me.dlgEditDocument_Fill_Panel.Controls.Add(Me.CtlDocEditor1)
        Me.dlgEditDocument_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.dlgEditDocument_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dlgEditDocument_Fill_Panel.Location = New System.Drawing.Point(0, 50)
        Me.dlgEditDocument_Fill_Panel.Name = "dlgEditDocument_Fill_Panel"
        Me.dlgEditDocument_Fill_Panel.Size = New System.Drawing.Size(784, 488)
        Me.dlgEditDocument_Fill_Panel.TabIndex = 0
        '
        'CtlDocEditor1
        '
        Me.CtlDocEditor1.ContrastedHighlighting = False
        Me.CtlDocEditor1.CurrentAlternativeIndex = -1
        Me.CtlDocEditor1.CurrentAlternativeSubFieldIndex = -1
        Me.CtlDocEditor1.CurrentFieldIndex = -1
        Me.CtlDocEditor1.CurrentLocatorIndex = 0
        Me.CtlDocEditor1.DisplayMode = Galtarix.Shared.eDisplayMode.eDMNone
        Me.CtlDocEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDocEditor1.FieldsVisible = True
        Me.CtlDocEditor1.HighlightMode = Galtarix.Locator.eHighlightMode.eModeNoHighlighting
        Me.CtlDocEditor1.Location = New System.Drawing.Point(0, 0)
        Me.CtlDocEditor1.LocatorHighlightMode = Galtarix.Locator.eLocatorHighlightMode.eLocatorHighlightOff
        Me.CtlDocEditor1.MsgBoxTitle = Nothing
        Me.CtlDocEditor1.Name = "CtlDocEditor1"
        Me.CtlDocEditor1.ReturnWords = False
        Me.CtlDocEditor1.ShowAllAlternatives = False
        Me.CtlDocEditor1.Size = New System.Drawing.Size(784, 488)
        Me.CtlDocEditor1.TabIndex = 0
        Me.CtlDocEditor1.ViewerPanToField = True
        Me.CtlDocEditor1.ViewerSelectField = True
        Me.CtlDocEditor1.WidthFieldTree = 360
        Me.CtlDocEditor1.ZoneInformation = Galtarix.Locator.IDocumentViewer.eZoneInformation.eNoZoneInformation
        '
        'iglStatusbar
        '
        Me.iglStatusbar.ImageStream = CType(resources.GetObject("iglStatusbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iglStatusbar.TransparentColor = System.Drawing.Color.Transparent
        Me.iglStatusbar.Images.SetKeyName(0, "")
        Me.iglStatusbar.Images.SetKeyName(1, "")
        Me.iglStatusbar.Images.SetKeyName(2, "")
        '
        '_dlgEditDocument_Toolbars_Dock_Area_Left
        '
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 50)
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.Name = "_dlgEditDocument_Toolbars_Dock_Area_Left"
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 488)
        Me._dlgEditDocument_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmEdit
        '
        'utmEdit
        '
        Me.utmEdit.DesignerFlags = 1
        Me.utmEdit.DockWithinContainer = Me
        Me.utmEdit.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        OptionSet1.AllowAllUp = False
        Me.utmEdit.OptionSets.Add(OptionSet1)
        Me.utmEdit.ShowFullMenusDelay = 500
        Me.utmEdit.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4})
        UltraToolbar1.Text = "MainMenu"
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        ButtonTool11.InstanceProps.IsFirstInGroup = True
        ButtonTool13.InstanceProps.IsFirstInGroup = True
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        StateButtonTool3.Checked = True
        ButtonTool15.InstanceProps.IsFirstInGroup = True
        ButtonTool18.InstanceProps.IsFirstInGroup = True
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, StateButtonTool1, StateButtonTool2, StateButtonTool3, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18})
        UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Text = "MainToolbar"
        Me.utmEdit.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        PopupMenuTool5.SharedPropsInternal.Caption = "&File"
        PopupMenuTool5.SharedPropsInternal.Category = "File"
        ButtonTool22.InstanceProps.IsFirstInGroup = True
        ButtonTool23.InstanceProps.IsFirstInGroup = True
        PopupMenuTool5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        ButtonTool24.SharedPropsInternal.Caption = "&Delete"
        ButtonTool24.SharedPropsInternal.Category = "File"
        ButtonTool24.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool25.SharedPropsInternal.Caption = "&Save + Exit"
        ButtonTool25.SharedPropsInternal.Category = "File"
        ButtonTool25.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool26.SharedPropsInternal.Caption = "&Close"
        ButtonTool26.SharedPropsInternal.Category = "File"
        PopupMenuTool6.SharedPropsInternal.Caption = "&Edit"
        PopupMenuTool6.SharedPropsInternal.Category = "Edit"
        ButtonTool29.InstanceProps.IsFirstInGroup = True
        ButtonTool31.InstanceProps.IsFirstInGroup = True
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31})
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool32.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        ButtonTool32.SharedPropsInternal.Caption = "&Clear Current Field"
        ButtonTool32.SharedPropsInternal.Category = "Edit"
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool33.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool33.SharedPropsInternal.Caption = "Clear &All Fields"
        ButtonTool33.SharedPropsInternal.Category = "Edit"
        PopupMenuTool7.SharedPropsInternal.Caption = "&View"
        PopupMenuTool7.SharedPropsInternal.Category = "View"
        ButtonTool36.InstanceProps.IsFirstInGroup = True
        ButtonTool40.InstanceProps.IsFirstInGroup = True
        StateButtonTool4.InstanceProps.IsFirstInGroup = True
        StateButtonTool6.Checked = True
        PopupMenuTool7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool34, ButtonTool35, ButtonTool36, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool41, ButtonTool42, StateButtonTool4, StateButtonTool5, StateButtonTool6})
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool43.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        ButtonTool43.SharedPropsInternal.Caption = "&Next Page"
        ButtonTool43.SharedPropsInternal.Category = "View"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool44.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool44.SharedPropsInternal.Caption = "&Previous Page"
        ButtonTool44.SharedPropsInternal.Category = "View"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool45.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool45.SharedPropsInternal.Caption = "Zoom &In"
        ButtonTool45.SharedPropsInternal.Category = "View"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool46.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool46.SharedPropsInternal.Caption = "Zoom &Out"
        ButtonTool46.SharedPropsInternal.Category = "View"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool47.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        ButtonTool47.SharedPropsInternal.Caption = "&Best Fit"
        ButtonTool47.SharedPropsInternal.Category = "View"
        PopupMenuTool8.SharedPropsInternal.Caption = "Zoom"
        PopupMenuTool8.SharedPropsInternal.Category = "View"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool48.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool48.SharedPropsInternal.Caption = "&Next Field"
        ButtonTool48.SharedPropsInternal.Category = "Edit"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool49.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        ButtonTool49.SharedPropsInternal.Caption = "&Previous Field"
        ButtonTool49.SharedPropsInternal.Category = "Edit"
        StateButtonTool7.OptionSetKey = "HighlightMode"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        StateButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        StateButtonTool7.SharedPropsInternal.Caption = "No Highlighting"
        StateButtonTool7.SharedPropsInternal.Category = "View"
        StateButtonTool8.OptionSetKey = "HighlightMode"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        StateButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        StateButtonTool8.SharedPropsInternal.Caption = "Display Results"
        StateButtonTool8.SharedPropsInternal.Category = "View"
        PopupMenuTool9.SharedPropsInternal.Caption = "&Help"
        PopupMenuTool9.SharedPropsInternal.Category = "Help"
        ButtonTool51.InstanceProps.IsFirstInGroup = True
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool50, ButtonTool51})
        ButtonTool52.SharedPropsInternal.Caption = "&About..."
        ButtonTool52.SharedPropsInternal.Category = "Help"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool53.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool53.SharedPropsInternal.Caption = "&Contents..."
        ButtonTool53.SharedPropsInternal.Category = "Help"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool54.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        ButtonTool54.SharedPropsInternal.Caption = "&First Page"
        ButtonTool54.SharedPropsInternal.Category = "View"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool55.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool55.SharedPropsInternal.Caption = "&Last Page"
        ButtonTool55.SharedPropsInternal.Category = "View"
        Appearance17.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool56.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool56.SharedPropsInternal.Caption = "Add to Training Set"
        ButtonTool56.SharedPropsInternal.Category = "File"
        ButtonTool56.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool56.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F10
        ButtonTool56.SharedPropsInternal.Visible = False
        Appearance18.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        ButtonTool57.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool57.SharedPropsInternal.Caption = "Validate &Document"
        ButtonTool57.SharedPropsInternal.Category = "File"
        ButtonTool57.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        ButtonTool57.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F8
        Appearance19.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        ButtonTool58.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        ButtonTool58.SharedPropsInternal.Caption = "Execute OCR"
        ButtonTool58.SharedPropsInternal.Category = "File"
        Appearance20.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        ButtonTool59.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool59.SharedPropsInternal.Caption = "Previous Document"
        Appearance21.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        ButtonTool60.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        ButtonTool60.SharedPropsInternal.Caption = "Next Document"
        StateButtonTool9.Checked = True
        StateButtonTool9.OptionSetKey = "HighlightMode"
        Appearance22.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.ShowKeyWords
        StateButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        StateButtonTool9.SharedPropsInternal.Caption = "Show Keywords"
        StateButtonTool9.SharedPropsInternal.Category = "View"
        ButtonTool61.SharedPropsInternal.Caption = "Reset Keywords"
        ButtonTool61.SharedPropsInternal.Category = "Edit"
        Me.utmEdit.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool5, ButtonTool24, ButtonTool25, ButtonTool26, PopupMenuTool6, ButtonTool32, ButtonTool33, PopupMenuTool7, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, PopupMenuTool8, ButtonTool48, ButtonTool49, StateButtonTool7, StateButtonTool8, PopupMenuTool9, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, ButtonTool57, ButtonTool58, ButtonTool59, ButtonTool60, StateButtonTool9, ButtonTool61})
        '
        '_dlgEditDocument_Toolbars_Dock_Area_Right
        '
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(784, 50)
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.Name = "_dlgEditDocument_Toolbars_Dock_Area_Right"
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 488)
        Me._dlgEditDocument_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmEdit
        '
        '_dlgEditDocument_Toolbars_Dock_Area_Top
        '
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.Name = "_dlgEditDocument_Toolbars_Dock_Area_Top"
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(784, 50)
        Me._dlgEditDocument_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmEdit
        '
        '_dlgEditDocument_Toolbars_Dock_Area_Bottom
        '
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 538)
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.Name = "_dlgEditDocument_Toolbars_Dock_Area_Bottom"
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(784, 0)
        Me._dlgEditDocument_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmEdit
        '
        'usbEditDocument
        '
        Me.usbEditDocument.ImageList = Me.iglStatusbar
        Me.usbEditDocument.Location = New System.Drawing.Point(0, 538)
        Me.usbEditDocument.Name = "usbEditDocument"
        UltraStatusPanel1.SizingMode = CType(3, Infragistics.Win.UltraWinStatusBar.PanelSizingMode)
        UltraStatusPanel2.Text = "DPI"
        Me.usbEditDocument.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.usbEditDocument.Size = New System.Drawing.Size(784, 24)
        Me.usbEditDocument.TabIndex = 7
        Me.usbEditDocument.Text = "UltraStatusBar1"
        '
        'dlgEditDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.dlgEditDocument_Fill_Panel)
        Me.Controls.Add(Me._dlgEditDocument_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._dlgEditDocument_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._dlgEditDocument_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.usbEditDocument)
        Me.Controls.Add(Me._dlgEditDocument_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(780, 300)
        Me.Name = "dlgEditDocument"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.dlgEditDocument_Fill_Panel.ResumeLayout(False)
        CType(Me.utmEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.usbEditDocument, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
