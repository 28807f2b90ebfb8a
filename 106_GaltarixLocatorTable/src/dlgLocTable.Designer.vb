<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLocTable
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents CtlAdvanced1 As Galtarix.Locator.Table.ctlAdvanced
    Friend WithEvents CtlSettings1 As Galtarix.Locator.Table.ctlSettings
    Friend WithEvents CtlTable1 As Galtarix.Locator.ctlTable
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlCells1 As Galtarix.Locator.Table.ctlCells
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlMasterItem1 As Galtarix.Locator.Table.ctlMasterItem
    Friend WithEvents tabLocTable As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents dlgLocTable_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _dlgLocTable_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgLocTable_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgLocTable_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _dlgLocTable_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents PanelDebug As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelColors As System.Windows.Forms.Panel
    Friend WithEvents lblColorHeaderLine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblColorHorizLine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblColorVertLine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblColorNumeric As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblColorMixed As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblColorAlpha As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblColorInterpolated As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btn1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btn3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btn4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btn2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlKnowledgeBase1 As Galtarix.Locator.ctlKnowledgeBase
    Friend WithEvents TestButtons As TestButtons
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocTable))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Debug")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Debug")
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.PanelColors = New System.Windows.Forms.Panel
        Me.btn5 = New Infragistics.Win.Misc.UltraButton
        Me.btn4 = New Infragistics.Win.Misc.UltraButton
        Me.btn2 = New Infragistics.Win.Misc.UltraButton
        Me.btn3 = New Infragistics.Win.Misc.UltraButton
        Me.btn1 = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblColorInterpolated = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblColorAlpha = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblColorMixed = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblColorNumeric = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblColorVertLine = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblColorHorizLine = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblColorHeaderLine = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.CtlSettings1 = New Galtarix.Locator.Table.ctlSettings
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlMasterItem1 = New Galtarix.Locator.Table.ctlMasterItem
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlCells1 = New Galtarix.Locator.Table.ctlCells
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlAdvanced1 = New Galtarix.Locator.Table.ctlAdvanced
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlKnowledgeBase1 = New Galtarix.Locator.ctlKnowledgeBase
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlTable1 = New Galtarix.Locator.ctlTable
        Me.tabLocTable = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.dlgLocTable_Fill_Panel = New System.Windows.Forms.Panel
        Me.PanelDebug = New System.Windows.Forms.Panel
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.TestButtons = New Galtarix.Locator.TestButtons
        Me._dlgLocTable_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._dlgLocTable_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._dlgLocTable_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._dlgLocTable_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        Me.PanelColors.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.tabLocTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocTable.SuspendLayout()
        Me.dlgLocTable_Fill_Panel.SuspendLayout()
        Me.PanelDebug.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.PanelColors)
        Me.UltraTabPageControl1.Controls.Add(Me.CtlSettings1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'PanelColors
        '
        resources.ApplyResources(Me.PanelColors, "PanelColors")
        Me.PanelColors.BackColor = System.Drawing.Color.AntiqueWhite
        Me.PanelColors.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelColors.Controls.Add(Me.btn5)
        Me.PanelColors.Controls.Add(Me.btn4)
        Me.PanelColors.Controls.Add(Me.btn2)
        Me.PanelColors.Controls.Add(Me.btn3)
        Me.PanelColors.Controls.Add(Me.btn1)
        Me.PanelColors.Controls.Add(Me.UltraLabel2)
        Me.PanelColors.Controls.Add(Me.UltraLabel14)
        Me.PanelColors.Controls.Add(Me.lblColorInterpolated)
        Me.PanelColors.Controls.Add(Me.UltraLabel12)
        Me.PanelColors.Controls.Add(Me.lblColorAlpha)
        Me.PanelColors.Controls.Add(Me.UltraLabel10)
        Me.PanelColors.Controls.Add(Me.lblColorMixed)
        Me.PanelColors.Controls.Add(Me.UltraLabel8)
        Me.PanelColors.Controls.Add(Me.lblColorNumeric)
        Me.PanelColors.Controls.Add(Me.UltraLabel6)
        Me.PanelColors.Controls.Add(Me.lblColorVertLine)
        Me.PanelColors.Controls.Add(Me.UltraLabel4)
        Me.PanelColors.Controls.Add(Me.lblColorHorizLine)
        Me.PanelColors.Controls.Add(Me.UltraLabel3)
        Me.PanelColors.Controls.Add(Me.lblColorHeaderLine)
        Me.PanelColors.Controls.Add(Me.UltraLabel1)
        Me.PanelColors.Name = "PanelColors"
        '
        'btn5
        '
        resources.ApplyResources(Me.btn5, "btn5")
        Me.btn5.Name = "btn5"
        Me.ToolTip1.SetToolTip(Me.btn5, resources.GetString("btn5.ToolTip"))
        '
        'btn4
        '
        resources.ApplyResources(Me.btn4, "btn4")
        Me.btn4.Name = "btn4"
        Me.ToolTip1.SetToolTip(Me.btn4, resources.GetString("btn4.ToolTip"))
        '
        'btn2
        '
        resources.ApplyResources(Me.btn2, "btn2")
        Me.btn2.Name = "btn2"
        Me.ToolTip1.SetToolTip(Me.btn2, resources.GetString("btn2.ToolTip"))
        '
        'btn3
        '
        resources.ApplyResources(Me.btn3, "btn3")
        Me.btn3.Name = "btn3"
        Me.ToolTip1.SetToolTip(Me.btn3, resources.GetString("btn3.ToolTip"))
        '
        'btn1
        '
        resources.ApplyResources(Me.btn1, "btn1")
        Me.btn1.Name = "btn1"
        Me.ToolTip1.SetToolTip(Me.btn1, resources.GetString("btn1.ToolTip"))
        '
        'UltraLabel2
        '
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'UltraLabel14
        '
        resources.ApplyResources(Me.UltraLabel14, "UltraLabel14")
        Me.UltraLabel14.Name = "UltraLabel14"
        '
        'lblColorInterpolated
        '
        Me.lblColorInterpolated.BackColorInternal = System.Drawing.Color.LightBlue
        Me.lblColorInterpolated.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblColorInterpolated, "lblColorInterpolated")
        Me.lblColorInterpolated.Name = "lblColorInterpolated"
        '
        'UltraLabel12
        '
        resources.ApplyResources(Me.UltraLabel12, "UltraLabel12")
        Me.UltraLabel12.Name = "UltraLabel12"
        '
        'lblColorAlpha
        '
        Me.lblColorAlpha.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblColorAlpha.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblColorAlpha, "lblColorAlpha")
        Me.lblColorAlpha.Name = "lblColorAlpha"
        '
        'UltraLabel10
        '
        resources.ApplyResources(Me.UltraLabel10, "UltraLabel10")
        Me.UltraLabel10.Name = "UltraLabel10"
        '
        'lblColorMixed
        '
        Me.lblColorMixed.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.lblColorMixed.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblColorMixed, "lblColorMixed")
        Me.lblColorMixed.Name = "lblColorMixed"
        '
        'UltraLabel8
        '
        resources.ApplyResources(Me.UltraLabel8, "UltraLabel8")
        Me.UltraLabel8.Name = "UltraLabel8"
        '
        'lblColorNumeric
        '
        Me.lblColorNumeric.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblColorNumeric.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblColorNumeric, "lblColorNumeric")
        Me.lblColorNumeric.Name = "lblColorNumeric"
        '
        'UltraLabel6
        '
        resources.ApplyResources(Me.UltraLabel6, "UltraLabel6")
        Me.UltraLabel6.Name = "UltraLabel6"
        '
        'lblColorVertLine
        '
        Me.lblColorVertLine.BackColorInternal = System.Drawing.Color.Maroon
        Me.lblColorVertLine.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblColorVertLine, "lblColorVertLine")
        Me.lblColorVertLine.Name = "lblColorVertLine"
        '
        'UltraLabel4
        '
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'lblColorHorizLine
        '
        Me.lblColorHorizLine.BackColorInternal = System.Drawing.Color.Red
        Me.lblColorHorizLine.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblColorHorizLine, "lblColorHorizLine")
        Me.lblColorHorizLine.Name = "lblColorHorizLine"
        '
        'UltraLabel3
        '
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'lblColorHeaderLine
        '
        Me.lblColorHeaderLine.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblColorHeaderLine.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.lblColorHeaderLine, "lblColorHeaderLine")
        Me.lblColorHeaderLine.Name = "lblColorHeaderLine"
        '
        'UltraLabel1
        '
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'CtlSettings1
        '
        resources.ApplyResources(Me.CtlSettings1, "CtlSettings1")
        Me.CtlSettings1.BackColor = System.Drawing.Color.Transparent
        Me.CtlSettings1.Name = "CtlSettings1"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.CtlMasterItem1)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'CtlMasterItem1
        '
        resources.ApplyResources(Me.CtlMasterItem1, "CtlMasterItem1")
        Me.CtlMasterItem1.BackColor = System.Drawing.Color.Transparent
        Me.CtlMasterItem1.Name = "CtlMasterItem1"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.CtlCells1)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'CtlCells1
        '
        resources.ApplyResources(Me.CtlCells1, "CtlCells1")
        Me.CtlCells1.BackColor = System.Drawing.Color.Transparent
        Me.CtlCells1.Name = "CtlCells1"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlAdvanced1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlAdvanced1
        '
        resources.ApplyResources(Me.CtlAdvanced1, "CtlAdvanced1")
        Me.CtlAdvanced1.BackColor = System.Drawing.Color.Transparent
        Me.CtlAdvanced1.Name = "CtlAdvanced1"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.CtlKnowledgeBase1)
        resources.ApplyResources(Me.UltraTabPageControl6, "UltraTabPageControl6")
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        '
        'CtlKnowledgeBase1
        '
        resources.ApplyResources(Me.CtlKnowledgeBase1, "CtlKnowledgeBase1")
        Me.CtlKnowledgeBase1.BackColor = System.Drawing.Color.Transparent
        Me.CtlKnowledgeBase1.Name = "CtlKnowledgeBase1"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlTable1)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlTable1
        '
        resources.ApplyResources(Me.CtlTable1, "CtlTable1")
        Me.CtlTable1.Name = "CtlTable1"
        '
        'tabLocTable
        '
        resources.ApplyResources(Me.tabLocTable, "tabLocTable")
        Me.tabLocTable.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLocTable.Controls.Add(Me.UltraTabPageControl1)
        Me.tabLocTable.Controls.Add(Me.UltraTabPageControl3)
        Me.tabLocTable.Controls.Add(Me.UltraTabPageControl4)
        Me.tabLocTable.Controls.Add(Me.UltraTabPageControl5)
        Me.tabLocTable.Controls.Add(Me.UltraTabPageControl2)
        Me.tabLocTable.Controls.Add(Me.UltraTabPageControl6)
        Me.tabLocTable.Name = "tabLocTable"
        Me.tabLocTable.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocTable.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab1.Key = "Settings"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Master Item"
        UltraTab2.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab3.Key = "Cells"
        UltraTab3.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab4.Key = "Advanced"
        UltraTab4.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        UltraTab6.Key = "KnowledgeBase"
        UltraTab6.TabPage = Me.UltraTabPageControl6
        resources.ApplyResources(UltraTab6, "UltraTab6")
        UltraTab6.ForceApplyResources = ""
        UltraTab5.Key = "Test Results"
        UltraTab5.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab5, "UltraTab5")
        UltraTab5.ForceApplyResources = ""
        Me.tabLocTable.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab6, UltraTab5})
        Me.tabLocTable.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'dlgLocTable_Fill_Panel
        '
        Me.dlgLocTable_Fill_Panel.Controls.Add(Me.PanelDebug)
        Me.dlgLocTable_Fill_Panel.Controls.Add(Me.tabLocTable)
        Me.dlgLocTable_Fill_Panel.Controls.Add(Me.TestButtons)
        Me.dlgLocTable_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.dlgLocTable_Fill_Panel, "dlgLocTable_Fill_Panel")
        Me.dlgLocTable_Fill_Panel.Name = "dlgLocTable_Fill_Panel"
        '
        'PanelDebug
        '
        resources.ApplyResources(Me.PanelDebug, "PanelDebug")
        Me.PanelDebug.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDebug.Controls.Add(Me.RichTextBox1)
        Me.PanelDebug.Name = "PanelDebug"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.AntiqueWhite
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.Name = "RichTextBox1"
        '
        'TestButtons
        '
        resources.ApplyResources(Me.TestButtons, "TestButtons")
        Me.TestButtons.Name = "TestButtons"
        '
        '_dlgLocTable_Toolbars_Dock_Area_Left
        '
        Me._dlgLocTable_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocTable_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._dlgLocTable_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._dlgLocTable_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocTable_Toolbars_Dock_Area_Left, "_dlgLocTable_Toolbars_Dock_Area_Left")
        Me._dlgLocTable_Toolbars_Dock_Area_Left.Name = "_dlgLocTable_Toolbars_Dock_Area_Left"
        Me._dlgLocTable_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar1.Visible = False
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        resources.ApplyResources(ButtonTool2.SharedPropsInternal, "ButtonTool2.SharedPropsInternal")
        ButtonTool2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlF12
        ButtonTool2.SharedPropsInternal.Visible = False
        ButtonTool2.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2})
        '
        '_dlgLocTable_Toolbars_Dock_Area_Right
        '
        Me._dlgLocTable_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocTable_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._dlgLocTable_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._dlgLocTable_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocTable_Toolbars_Dock_Area_Right, "_dlgLocTable_Toolbars_Dock_Area_Right")
        Me._dlgLocTable_Toolbars_Dock_Area_Right.Name = "_dlgLocTable_Toolbars_Dock_Area_Right"
        Me._dlgLocTable_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_dlgLocTable_Toolbars_Dock_Area_Top
        '
        Me._dlgLocTable_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocTable_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._dlgLocTable_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._dlgLocTable_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocTable_Toolbars_Dock_Area_Top, "_dlgLocTable_Toolbars_Dock_Area_Top")
        Me._dlgLocTable_Toolbars_Dock_Area_Top.Name = "_dlgLocTable_Toolbars_Dock_Area_Top"
        Me._dlgLocTable_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_dlgLocTable_Toolbars_Dock_Area_Bottom
        '
        Me._dlgLocTable_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._dlgLocTable_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._dlgLocTable_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._dlgLocTable_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._dlgLocTable_Toolbars_Dock_Area_Bottom, "_dlgLocTable_Toolbars_Dock_Area_Bottom")
        Me._dlgLocTable_Toolbars_Dock_Area_Bottom.Name = "_dlgLocTable_Toolbars_Dock_Area_Bottom"
        Me._dlgLocTable_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'dlgLocTable
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dlgLocTable_Fill_Panel)
        Me.Controls.Add(Me._dlgLocTable_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._dlgLocTable_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._dlgLocTable_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._dlgLocTable_Toolbars_Dock_Area_Top)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocTable"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.PanelColors.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.tabLocTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocTable.ResumeLayout(False)
        Me.dlgLocTable_Fill_Panel.ResumeLayout(False)
        Me.PanelDebug.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
