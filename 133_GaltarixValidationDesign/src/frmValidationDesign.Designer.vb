<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidationDesign
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CtlFormDesigner1 As Galtarix.Validation.Design.ctlFormDesigner

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmValidationDesign_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmValidationDesign_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidationDesign_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidationDesign_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidationDesign_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("Sizes")
        Dim ToolbarsManager_Toolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim Window1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Window")
        Dim Page1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Menu_Size")
        Dim Menu_Page As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
        Dim Tools As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tools")
        Dim PopupMenuHelp As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuHelp")
        Dim Menu_Size1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Menu_Size")
        Dim SizeAnno800x6001 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("800 x 600", "Sizes")
        Dim SizeAnno1024x7681 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("1024 x 768", "Sizes")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("1280 x 1024")
        Dim SizeAnno800x6003 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("800 x 600", "Sizes")
        Dim SizeAnno1024x7683 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("1024 x 768", "Sizes")
        Dim MenuHelp1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Window2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Window")
        Dim Close1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Close2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Tools1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tools")
        Dim ScriptWizard1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Script Wizard")
        Dim ShowGrid1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Grid")
        Dim ScriptWizard2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Script Wizard")
        Dim SizeAnno1280x1024 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("1280 x 1024")
        Dim PopupMenuHelp1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuHelp")
        Dim MnuFormHelp1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help...")
        Dim MnuFormHelp2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help...")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Menu_Page1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Page")
        Dim FirstPage1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim PreviousPage1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim NextPage1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim LastPage1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim FirstPage2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPage")
        Dim PreviousPage2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousPage")
        Dim NextPage2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextPage")
        Dim LastPage2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LastPage")
        Dim ShowGrid2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Grid")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidationDesign))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CtlFormDesigner1 = New Galtarix.Validation.Design.ctlFormDesigner
        Me.frmValidationDesign_Fill_Panel = New System.Windows.Forms.Panel
        Me._frmValidationDesign_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmValidationDesign_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidationDesign_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Panel1.SuspendLayout()
        Me.frmValidationDesign_Fill_Panel.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CtlFormDesigner1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(944, 411)
        Me.Panel1.TabIndex = 3
        '
        'CtlFormDesigner1
        '
        Me.CtlFormDesigner1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlFormDesigner1.Location = New System.Drawing.Point(0, 0)
        Me.CtlFormDesigner1.Name = "CtlFormDesigner1"
        Me.CtlFormDesigner1.Size = New System.Drawing.Size(942, 409)
        Me.CtlFormDesigner1.SplitterDistance = 187
        Me.CtlFormDesigner1.TabIndex = 0
        '
        'frmValidationDesign_Fill_Panel
        '
        Me.frmValidationDesign_Fill_Panel.Controls.Add(Me.Panel1)
        Me.frmValidationDesign_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmValidationDesign_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmValidationDesign_Fill_Panel.Location = New System.Drawing.Point(0, 51)
        Me.frmValidationDesign_Fill_Panel.Name = "frmValidationDesign_Fill_Panel"
        Me.frmValidationDesign_Fill_Panel.Size = New System.Drawing.Size(944, 411)
        Me.frmValidationDesign_Fill_Panel.TabIndex = 0
        '
        '_frmValidationDesign_Toolbars_Dock_Area_Left
        '
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 51)
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.Name = "_frmValidationDesign_Toolbars_Dock_Area_Left"
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 411)
        Me._frmValidationDesign_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.OptionSets.Add(OptionSet1)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        ToolbarsManager_Toolbar.DockedColumn = 0
        ToolbarsManager_Toolbar.DockedRow = 0
        ToolbarsManager_Toolbar.IsMainMenuBar = True
        ToolbarsManager_Toolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Window1, Page1, Menu_Page, Tools, PopupMenuHelp})
        ToolbarsManager_Toolbar.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        ToolbarsManager_Toolbar.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        ToolbarsManager_Toolbar.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        ToolbarsManager_Toolbar.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        ToolbarsManager_Toolbar.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        ToolbarsManager_Toolbar.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        ToolbarsManager_Toolbar.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        ToolbarsManager_Toolbar.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        ToolbarsManager_Toolbar.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        ToolbarsManager_Toolbar.Text = "Main"
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {ToolbarsManager_Toolbar})
        Menu_Size1.SharedProps.Caption = "&Form Size"
        Menu_Size1.SharedProps.Category = "Form Size"
        SizeAnno1024x7681.Checked = True
        Menu_Size1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {SizeAnno800x6001, SizeAnno1024x7681, ButtonTool38})
        SizeAnno800x6003.OptionSetKey = "Sizes"
        SizeAnno800x6003.SharedProps.Caption = "800 x 600"
        SizeAnno800x6003.SharedProps.Category = "Form Size"
        SizeAnno1024x7683.Checked = True
        SizeAnno1024x7683.OptionSetKey = "Sizes"
        SizeAnno1024x7683.SharedProps.Caption = "1024 x 768"
        SizeAnno1024x7683.SharedProps.Category = "Form Size"
        Appearance4.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        MenuHelp1.SharedProps.AppearancesSmall.Appearance = Appearance4
        MenuHelp1.SharedProps.Caption = "&Help"
        MenuHelp1.SharedProps.Category = "Help"
        MenuHelp1.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Window2.SharedProps.Caption = "&Window"
        Window2.SharedProps.Category = "Window"
        Window2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Close1})
        Close2.SharedProps.Caption = "&Close"
        Close2.SharedProps.Category = "Window"
        Tools1.SharedProps.Caption = "&Tools"
        Tools1.SharedProps.Category = "Tools"
        ShowGrid1.Checked = True
        Tools1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ScriptWizard1, ShowGrid1})
        ScriptWizard2.SharedProps.Caption = "Script Wizard"
        ScriptWizard2.SharedProps.Category = "Tools"
        SizeAnno1280x1024.SharedProps.Caption = "1280 x 1024"
        SizeAnno1280x1024.SharedProps.Category = "Form Size"
        PopupMenuHelp1.SharedProps.Caption = "&Help"
        PopupMenuHelp1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MnuFormHelp1})
        Appearance5.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        MnuFormHelp2.SharedProps.AppearancesSmall.Appearance = Appearance5
        MnuFormHelp2.SharedProps.Caption = "&Help..."
        MnuFormHelp2.SharedProps.Category = "Help"
        MnuFormHelp2.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        Menu_Page1.SharedProps.Caption = "Page"
        Menu_Page1.SharedProps.Category = "Page"
        Menu_Page1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {FirstPage1, PreviousPage1, NextPage1, LastPage1})
        FirstPage2.SharedProps.Caption = "First Page"
        FirstPage2.SharedProps.Category = "Page"
        PreviousPage2.SharedProps.Caption = "Previous Page"
        PreviousPage2.SharedProps.Category = "Page"
        PreviousPage2.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        NextPage2.SharedProps.Caption = "Next Page"
        NextPage2.SharedProps.Category = "Page"
        NextPage2.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB
        LastPage2.SharedProps.Caption = "Last Page"
        LastPage2.SharedProps.Category = "Page"
        ShowGrid2.Checked = True
        Appearance6.Image = My.Resources.Resources.gridlines
        ShowGrid2.SharedProps.AppearancesSmall.Appearance = Appearance6
        ShowGrid2.SharedProps.Caption = "Grid"
        ShowGrid2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Menu_Size1, SizeAnno800x6003, SizeAnno1024x7683, MenuHelp1, Window2, Close2, Tools1, ScriptWizard2, SizeAnno1280x1024, PopupMenuHelp1, MnuFormHelp2, Menu_Page1, FirstPage2, PreviousPage2, NextPage2, LastPage2, ShowGrid2})
        '
        '_frmValidationDesign_Toolbars_Dock_Area_Right
        '
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(944, 51)
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.Name = "_frmValidationDesign_Toolbars_Dock_Area_Right"
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 411)
        Me._frmValidationDesign_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmValidationDesign_Toolbars_Dock_Area_Top
        '
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.Name = "_frmValidationDesign_Toolbars_Dock_Area_Top"
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(944, 51)
        Me._frmValidationDesign_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmValidationDesign_Toolbars_Dock_Area_Bottom
        '
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 462)
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.Name = "_frmValidationDesign_Toolbars_Dock_Area_Bottom"
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(944, 0)
        Me._frmValidationDesign_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'frmValidationDesign
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(944, 462)
        Me.Controls.Add(Me.frmValidationDesign_Fill_Panel)
        Me.Controls.Add(Me._frmValidationDesign_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmValidationDesign_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmValidationDesign_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmValidationDesign_Toolbars_Dock_Area_Bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmValidationDesign"
        Me.ShowInTaskbar = False
        Me.Text = "frmValidationDesign"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.frmValidationDesign_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
