<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLocClassification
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

    Friend WithEvents CtlLocatorRegions1 As Galtarix.Locator.ctlLocatorRegions
    Friend WithEvents txtFilename As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CtlLocatorTest1 As Galtarix.Locator.ctlLocatorTest
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAutoUpdate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblMultiTopicMax As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtResultDefault As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabClassificationLocator As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents nudResultsMax As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents nudMinConfidence As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents optResultMode As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optClassificationMode As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gbConfidence As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbResultMode As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkIncreaseFinalConf As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocClassification))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.gbConfidence = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkIncreaseFinalConf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.nudMinConfidence = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.gbResultMode = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblMultiTopicMax = New System.Windows.Forms.Label
        Me.optResultMode = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.txtResultDefault = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudResultsMax = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.chkAutoUpdate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.optClassificationMode = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton
        Me.txtFilename = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlLocatorRegions1 = New Galtarix.Locator.ctlLocatorRegions
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.tabClassificationLocator = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TestButtons1 = New Galtarix.Locator.TestButtons
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.gbConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbConfidence.SuspendLayout()
        CType(Me.chkIncreaseFinalConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbResultMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResultMode.SuspendLayout()
        CType(Me.optResultMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResultDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudResultsMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.optClassificationMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.tabClassificationLocator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabClassificationLocator.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.gbConfidence)
        Me.UltraTabPageControl1.Controls.Add(Me.gbResultMode)
        Me.UltraTabPageControl1.Controls.Add(Me.chkAutoUpdate)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.btnBrowse)
        Me.UltraTabPageControl1.Controls.Add(Me.txtFilename)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'gbConfidence
        '
        Me.gbConfidence.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbConfidence.Controls.Add(Me.chkIncreaseFinalConf)
        Me.gbConfidence.Controls.Add(Me.Label4)
        Me.gbConfidence.Controls.Add(Me.Label3)
        Me.gbConfidence.Controls.Add(Me.nudMinConfidence)
        resources.ApplyResources(Me.gbConfidence, "gbConfidence")
        Me.gbConfidence.Name = "gbConfidence"
        Me.gbConfidence.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkIncreaseFinalConf
        '
        Me.chkIncreaseFinalConf.BackColor = System.Drawing.Color.Transparent
        Me.chkIncreaseFinalConf.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkIncreaseFinalConf, "chkIncreaseFinalConf")
        Me.chkIncreaseFinalConf.Name = "chkIncreaseFinalConf"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'nudMinConfidence
        '
        resources.ApplyResources(Me.nudMinConfidence, "nudMinConfidence")
        Me.nudMinConfidence.MaskInput = "nnn"
        Me.nudMinConfidence.MaxValue = 100
        Me.nudMinConfidence.MinValue = 0
        Me.nudMinConfidence.Name = "nudMinConfidence"
        Me.nudMinConfidence.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudMinConfidence.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nudMinConfidence.Value = 100
        '
        'gbResultMode
        '
        Me.gbResultMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbResultMode.Controls.Add(Me.lblMultiTopicMax)
        Me.gbResultMode.Controls.Add(Me.optResultMode)
        Me.gbResultMode.Controls.Add(Me.txtResultDefault)
        Me.gbResultMode.Controls.Add(Me.Label2)
        Me.gbResultMode.Controls.Add(Me.nudResultsMax)
        resources.ApplyResources(Me.gbResultMode, "gbResultMode")
        Me.gbResultMode.Name = "gbResultMode"
        Me.gbResultMode.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblMultiTopicMax
        '
        resources.ApplyResources(Me.lblMultiTopicMax, "lblMultiTopicMax")
        Me.lblMultiTopicMax.Name = "lblMultiTopicMax"
        '
        'optResultMode
        '
        Me.optResultMode.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Single topic"
        ValueListItem2.DataValue = "Multi topic"
        Me.optResultMode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optResultMode.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optResultMode, "optResultMode")
        Me.optResultMode.Name = "optResultMode"
        '
        'txtResultDefault
        '
        resources.ApplyResources(Me.txtResultDefault, "txtResultDefault")
        Me.txtResultDefault.Name = "txtResultDefault"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'nudResultsMax
        '
        resources.ApplyResources(Me.nudResultsMax, "nudResultsMax")
        Me.nudResultsMax.MaskInput = "nnn"
        Me.nudResultsMax.MaxValue = 100
        Me.nudResultsMax.MinValue = 0
        Me.nudResultsMax.Name = "nudResultsMax"
        Me.nudResultsMax.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudResultsMax.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nudResultsMax.Value = 5
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdate.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAutoUpdate, "chkAutoUpdate")
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.optClassificationMode)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optClassificationMode
        '
        Me.optClassificationMode.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem3.DataValue = "Complete document"
        ValueListItem4.DataValue = "Line by line"
        ValueListItem5.DataValue = "With hierarchical classification"
        Me.optClassificationMode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optClassificationMode.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optClassificationMode, "optClassificationMode")
        Me.optClassificationMode.Name = "optClassificationMode"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnBrowse
        '
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnBrowse.Appearance = Appearance1
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Name = "btnBrowse"
        '
        'txtFilename
        '
        resources.ApplyResources(Me.txtFilename, "txtFilename")
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorRegions1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlLocatorRegions1
        '
        Me.CtlLocatorRegions1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorRegions1, "CtlLocatorRegions1")
        Me.CtlLocatorRegions1.Name = "CtlLocatorRegions1"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlLocatorTest1)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlLocatorTest1
        '
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
        Me.CtlLocatorTest1.HighlightAllAlternatives = False
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'tabClassificationLocator
        '
        resources.ApplyResources(Me.tabClassificationLocator, "tabClassificationLocator")
        Me.tabClassificationLocator.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabClassificationLocator.Controls.Add(Me.UltraTabPageControl1)
        Me.tabClassificationLocator.Controls.Add(Me.UltraTabPageControl2)
        Me.tabClassificationLocator.Controls.Add(Me.UltraTabPageControl3)
        Me.tabClassificationLocator.Name = "tabClassificationLocator"
        Me.tabClassificationLocator.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabClassificationLocator.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabClassificationLocator.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "Classification"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab2.Key = "Regions"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab3.Key = "Test Results"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        Me.tabClassificationLocator.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabClassificationLocator.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        Me.TestButtons1.Tag = "600"
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        '
        'dlgLocClassification
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabClassificationLocator)
        Me.Controls.Add(Me.TestButtons1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocClassification"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.gbConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbConfidence.ResumeLayout(False)
        Me.gbConfidence.PerformLayout()
        CType(Me.chkIncreaseFinalConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbResultMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResultMode.ResumeLayout(False)
        Me.gbResultMode.PerformLayout()
        CType(Me.optResultMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResultDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudResultsMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.optClassificationMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.tabClassificationLocator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabClassificationLocator.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
