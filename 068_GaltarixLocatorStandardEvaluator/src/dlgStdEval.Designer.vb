<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgStdEval
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnUp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDown As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tabStdEval As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents optType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents trbThreshold As Galtarix.Shared.TrackBar
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnUse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDontUse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMinConf As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpThreshold As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CtlLocatorTest1 As Galtarix.Locator.ctlLocatorTest
    Friend WithEvents lblMaxNumberAlt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numReturns As System.Windows.Forms.NumericUpDown

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgStdEval))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraListViewItem12 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("erfgergrt", Nothing, Nothing)
        Dim UltraListViewItem13 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("grg", Nothing, Nothing)
        Dim UltraListViewItem14 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("rtgrtg", Nothing, Nothing)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraListViewItem1 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("erfgergrt", Nothing, Nothing)
        Dim UltraListViewItem2 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("grg", Nothing, Nothing)
        Dim UltraListViewItem3 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("rtgrtg", Nothing, Nothing)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.optType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.PanelPicked = New System.Windows.Forms.Panel
        Me.ListPicked = New Infragistics.Win.UltraWinListView.UltraListView
        Me.btnUp = New Infragistics.Win.Misc.UltraButton
        Me.btnDown = New Infragistics.Win.Misc.UltraButton
        Me.PanelAvailable = New System.Windows.Forms.Panel
        Me.ListAvailable = New Infragistics.Win.UltraWinListView.UltraListView
        Me.btnDontUse = New Infragistics.Win.Misc.UltraButton
        Me.btnUse = New Infragistics.Win.Misc.UltraButton
        Me.grpThreshold = New Infragistics.Win.Misc.UltraGroupBox
        Me.numReturns = New System.Windows.Forms.NumericUpDown
        Me.lblMaxNumberAlt = New Infragistics.Win.Misc.UltraLabel
        Me.chkIgnoreEmptyAlternatives = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.numThreshold = New System.Windows.Forms.NumericUpDown
        Me.lblMinConf = New Infragistics.Win.Misc.UltraLabel
        Me.trbThreshold = New Galtarix.Shared.TrackBar
        Me.grpTable = New Infragistics.Win.Misc.UltraGroupBox
        Me.nudRows = New System.Windows.Forms.NumericUpDown
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest
        Me.tabStdEval = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TestButtons1 = New Galtarix.Locator.TestButtons
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.optType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.PanelPicked.SuspendLayout()
        CType(Me.ListPicked, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAvailable.SuspendLayout()
        CType(Me.ListAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpThreshold.SuspendLayout()
        CType(Me.numReturns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTable.SuspendLayout()
        CType(Me.nudRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabStdEval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStdEval.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.grpThreshold)
        Me.UltraTabPageControl1.Controls.Add(Me.grpTable)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Appearance9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.UltraGroupBox2.Appearance = Appearance9
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox2.Controls.Add(Me.optType)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel3
        '
        resources.ApplyResources(Appearance7, "Appearance7")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        Appearance7.ForceApplyResources = "FontData|"
        Me.UltraLabel3.Appearance = Appearance7
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'optType
        '
        Me.optType.BackColor = System.Drawing.Color.Transparent
        Me.optType.BackColorInternal = System.Drawing.Color.Transparent
        Me.optType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = 0
        ValueListItem2.DataValue = 1
        Me.optType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optType.ItemSpacingHorizontal = 12
        Me.optType.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optType, "optType")
        Me.optType.Name = "optType"
        Me.optType.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Appearance8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        Me.UltraGroupBox1.Appearance = Appearance8
        Me.UltraGroupBox1.Controls.Add(Me.PanelPicked)
        Me.UltraGroupBox1.Controls.Add(Me.PanelAvailable)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'PanelPicked
        '
        resources.ApplyResources(Me.PanelPicked, "PanelPicked")
        Me.PanelPicked.BackColor = System.Drawing.Color.Transparent
        Me.PanelPicked.Controls.Add(Me.ListPicked)
        Me.PanelPicked.Controls.Add(Me.btnUp)
        Me.PanelPicked.Controls.Add(Me.btnDown)
        Me.PanelPicked.Name = "PanelPicked"
        '
        'ListPicked
        '
        resources.ApplyResources(Me.ListPicked, "ListPicked")
        Me.ListPicked.GroupHeadersVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListPicked.Items.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewItem() {UltraListViewItem12, UltraListViewItem13, UltraListViewItem14})
        Me.ListPicked.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListPicked.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single
        Me.ListPicked.Name = "ListPicked"
        Me.ListPicked.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListPicked.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.ListPicked.ViewSettingsDetails.AllowColumnMoving = False
        Me.ListPicked.ViewSettingsDetails.AllowColumnSizing = False
        Me.ListPicked.ViewSettingsDetails.AllowColumnSorting = False
        Me.ListPicked.ViewSettingsDetails.AutoFitColumns = Infragistics.Win.UltraWinListView.AutoFitColumns.ResizeAllColumns
        Me.ListPicked.ViewSettingsDetails.ColumnHeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ListPicked.ViewSettingsDetails.FullRowSelect = True
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.btnUp.Appearance = Appearance3
        Me.btnUp.Name = "btnUp"
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.btnDown.Appearance = Appearance4
        Me.btnDown.Name = "btnDown"
        '
        'PanelAvailable
        '
        resources.ApplyResources(Me.PanelAvailable, "PanelAvailable")
        Me.PanelAvailable.BackColor = System.Drawing.Color.Transparent
        Me.PanelAvailable.Controls.Add(Me.ListAvailable)
        Me.PanelAvailable.Controls.Add(Me.btnDontUse)
        Me.PanelAvailable.Controls.Add(Me.btnUse)
        Me.PanelAvailable.Name = "PanelAvailable"
        '
        'ListAvailable
        '
        resources.ApplyResources(Me.ListAvailable, "ListAvailable")
        Me.ListAvailable.GroupHeadersVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListAvailable.Items.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewItem() {UltraListViewItem1, UltraListViewItem2, UltraListViewItem3})
        Me.ListAvailable.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListAvailable.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single
        Me.ListAvailable.Name = "ListAvailable"
        Me.ListAvailable.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListAvailable.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.ListAvailable.ViewSettingsDetails.AllowColumnMoving = False
        Me.ListAvailable.ViewSettingsDetails.AllowColumnSizing = False
        Me.ListAvailable.ViewSettingsDetails.AllowColumnSorting = False
        Me.ListAvailable.ViewSettingsDetails.AutoFitColumns = Infragistics.Win.UltraWinListView.AutoFitColumns.ResizeAllColumns
        Me.ListAvailable.ViewSettingsDetails.ColumnHeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ListAvailable.ViewSettingsDetails.FullRowSelect = True
        '
        'btnDontUse
        '
        resources.ApplyResources(Me.btnDontUse, "btnDontUse")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnDontUse.Appearance = Appearance1
        Me.btnDontUse.Name = "btnDontUse"
        '
        'btnUse
        '
        resources.ApplyResources(Me.btnUse, "btnUse")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnUse.Appearance = Appearance2
        Me.btnUse.Name = "btnUse"
        '
        'grpThreshold
        '
        resources.ApplyResources(Me.grpThreshold, "grpThreshold")
        Appearance10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        Me.grpThreshold.Appearance = Appearance10
        Me.grpThreshold.Controls.Add(Me.numReturns)
        Me.grpThreshold.Controls.Add(Me.lblMaxNumberAlt)
        Me.grpThreshold.Controls.Add(Me.chkIgnoreEmptyAlternatives)
        Me.grpThreshold.Controls.Add(Me.numThreshold)
        Me.grpThreshold.Controls.Add(Me.lblMinConf)
        Me.grpThreshold.Controls.Add(Me.trbThreshold)
        Me.grpThreshold.Name = "grpThreshold"
        Me.grpThreshold.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'numReturns
        '
        resources.ApplyResources(Me.numReturns, "numReturns")
        Me.numReturns.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numReturns.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numReturns.Name = "numReturns"
        Me.numReturns.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lblMaxNumberAlt
        '
        Me.lblMaxNumberAlt.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMaxNumberAlt, "lblMaxNumberAlt")
        Me.lblMaxNumberAlt.Name = "lblMaxNumberAlt"
        '
        'chkIgnoreEmptyAlternatives
        '
        Me.chkIgnoreEmptyAlternatives.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreEmptyAlternatives.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkIgnoreEmptyAlternatives, "chkIgnoreEmptyAlternatives")
        Me.chkIgnoreEmptyAlternatives.Name = "chkIgnoreEmptyAlternatives"
        '
        'numThreshold
        '
        resources.ApplyResources(Me.numThreshold, "numThreshold")
        Me.numThreshold.Name = "numThreshold"
        Me.numThreshold.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'lblMinConf
        '
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "FontData|"
        Me.lblMinConf.Appearance = Appearance5
        Me.lblMinConf.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMinConf, "lblMinConf")
        Me.lblMinConf.Name = "lblMinConf"
        '
        'trbThreshold
        '
        Me.trbThreshold.BackColor = System.Drawing.Color.Transparent
        Me.trbThreshold.LargeChange = 10
        resources.ApplyResources(Me.trbThreshold, "trbThreshold")
        Me.trbThreshold.Maximum = 100
        Me.trbThreshold.Name = "trbThreshold"
        Me.trbThreshold.TickFrequency = 10
        '
        'grpTable
        '
        resources.ApplyResources(Me.grpTable, "grpTable")
        Me.grpTable.Controls.Add(Me.nudRows)
        Me.grpTable.Controls.Add(Me.UltraLabel2)
        Me.grpTable.Name = "grpTable"
        Me.grpTable.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'nudRows
        '
        resources.ApplyResources(Me.nudRows, "nudRows")
        Me.nudRows.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRows.Name = "nudRows"
        Me.nudRows.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UltraLabel2
        '
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "FontData|"
        Me.UltraLabel2.Appearance = Appearance6
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorTest1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlLocatorTest1
        '
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
        Me.CtlLocatorTest1.HighlightAllAlternatives = True
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'tabStdEval
        '
        resources.ApplyResources(Me.tabStdEval, "tabStdEval")
        Me.tabStdEval.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabStdEval.Controls.Add(Me.UltraTabPageControl1)
        Me.tabStdEval.Controls.Add(Me.UltraTabPageControl2)
        Me.tabStdEval.Name = "tabStdEval"
        Me.tabStdEval.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabStdEval.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab1.Key = "TAB_SETTINGS"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab2.Key = "TAB_TEST"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        Me.tabStdEval.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabStdEval.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "")
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        '
        'dlgStdEval
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TestButtons1)
        Me.Controls.Add(Me.tabStdEval)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgStdEval"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.optType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.PanelPicked.ResumeLayout(False)
        CType(Me.ListPicked, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAvailable.ResumeLayout(False)
        CType(Me.ListAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpThreshold.ResumeLayout(False)
        CType(Me.numReturns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTable.ResumeLayout(False)
        CType(Me.nudRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabStdEval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStdEval.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkIgnoreEmptyAlternatives As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ListAvailable As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents ListPicked As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents grpTable As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents nudRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons
    Friend WithEvents PanelPicked As System.Windows.Forms.Panel
    Friend WithEvents PanelAvailable As System.Windows.Forms.Panel
End Class
