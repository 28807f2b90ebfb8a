<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgRelationEval
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tabStdEval As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents picAbove As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picBelow As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picLeft As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picRight As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmbLocator2 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbRelation As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbLocator1 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numReturns As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents optConfidence As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkDistance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numMM As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
    Friend WithEvents chkSameLine As System.Windows.Forms.CheckBox
    Friend WithEvents TestBar As TestButtons

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgRelationEval))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.numMM = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.chkDistance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optConfidence = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.numReturns = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkSameLine = New System.Windows.Forms.CheckBox()
        Me.picRight = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.picLeft = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.picBelow = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.picAbove = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.cmbLocator1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbRelation = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbLocator2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorTest1 = New ctlLocatorTest()
        Me.tabStdEval = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TestBar = New TestButtons()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.numMM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numReturns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cmbLocator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRelation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLocator2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabStdEval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStdEval.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel7)
        Me.UltraGroupBox2.Controls.Add(Me.numMM)
        Me.UltraGroupBox2.Controls.Add(Me.chkDistance)
        Me.UltraGroupBox2.Controls.Add(Me.optConfidence)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel5)
        Me.UltraGroupBox2.Controls.Add(Me.numReturns)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel4)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel7
        '
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel7, "UltraLabel7")
        Me.UltraLabel7.Name = "UltraLabel7"
        '
        'numMM
        '
        resources.ApplyResources(Me.numMM, "numMM")
        Me.numMM.MaxValue = 5000
        Me.numMM.MinValue = 0
        Me.numMM.Name = "numMM"
        Me.numMM.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.numMM.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.numMM.Value = 12
        '
        'chkDistance
        '
        Me.chkDistance.BackColor = System.Drawing.Color.Transparent
        Me.chkDistance.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDistance, "chkDistance")
        Me.chkDistance.Name = "chkDistance"
        '
        'optConfidence
        '
        Me.optConfidence.BackColor = System.Drawing.Color.Transparent
        Me.optConfidence.BackColorInternal = System.Drawing.Color.Transparent
        Me.optConfidence.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = 0
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = 1
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = "2"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.optConfidence.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optConfidence.ItemSpacingHorizontal = 12
        Me.optConfidence.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optConfidence, "optConfidence")
        Me.optConfidence.Name = "optConfidence"
        Me.optConfidence.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraLabel5
        '
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "FontData|"
        Me.UltraLabel5.Appearance = Appearance1
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel5, "UltraLabel5")
        Me.UltraLabel5.Name = "UltraLabel5"
        '
        'numReturns
        '
        resources.ApplyResources(Me.numReturns, "numReturns")
        Me.numReturns.MaxValue = 1000
        Me.numReturns.MinValue = 0
        Me.numReturns.Name = "numReturns"
        Me.numReturns.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.numReturns.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.numReturns.Value = 12
        '
        'UltraLabel4
        '
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.UltraLabel4.Appearance = Appearance2
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.chkSameLine)
        Me.UltraGroupBox1.Controls.Add(Me.picRight)
        Me.UltraGroupBox1.Controls.Add(Me.picLeft)
        Me.UltraGroupBox1.Controls.Add(Me.picBelow)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox1.Controls.Add(Me.picAbove)
        Me.UltraGroupBox1.Controls.Add(Me.cmbLocator1)
        Me.UltraGroupBox1.Controls.Add(Me.cmbRelation)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox1.Controls.Add(Me.cmbLocator2)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkSameLine
        '
        Me.chkSameLine.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkSameLine, "chkSameLine")
        Me.chkSameLine.Name = "chkSameLine"
        Me.chkSameLine.UseVisualStyleBackColor = False
        '
        'picRight
        '
        Me.picRight.BackColor = System.Drawing.Color.Transparent
        Me.picRight.BorderShadowColor = System.Drawing.Color.Empty
        Me.picRight.Image = CType(resources.GetObject("picRight.Image"), Object)
        resources.ApplyResources(Me.picRight, "picRight")
        Me.picRight.Name = "picRight"
        Me.picRight.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'picLeft
        '
        Me.picLeft.BackColor = System.Drawing.Color.Transparent
        Me.picLeft.BorderShadowColor = System.Drawing.Color.Empty
        Me.picLeft.Image = CType(resources.GetObject("picLeft.Image"), Object)
        resources.ApplyResources(Me.picLeft, "picLeft")
        Me.picLeft.Name = "picLeft"
        Me.picLeft.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'picBelow
        '
        Me.picBelow.BackColor = System.Drawing.Color.Transparent
        Me.picBelow.BorderShadowColor = System.Drawing.Color.Empty
        Me.picBelow.Image = CType(resources.GetObject("picBelow.Image"), Object)
        resources.ApplyResources(Me.picBelow, "picBelow")
        Me.picBelow.Name = "picBelow"
        Me.picBelow.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'UltraLabel3
        '
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.UltraLabel3.Appearance = Appearance3
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'picAbove
        '
        Me.picAbove.BackColor = System.Drawing.Color.Transparent
        Me.picAbove.BorderShadowColor = System.Drawing.Color.Empty
        Me.picAbove.Image = CType(resources.GetObject("picAbove.Image"), Object)
        resources.ApplyResources(Me.picAbove, "picAbove")
        Me.picAbove.Name = "picAbove"
        Me.picAbove.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'cmbLocator1
        '
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(182, Byte), Integer))
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.cmbLocator1.Appearance = Appearance4
        Me.cmbLocator1.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.cmbLocator1.DropDownListWidth = -1
        Me.cmbLocator1.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbLocator1, "cmbLocator1")
        Me.cmbLocator1.Name = "cmbLocator1"
        '
        'cmbRelation
        '
        Me.cmbRelation.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbRelation.LimitToList = True
        resources.ApplyResources(Me.cmbRelation, "cmbRelation")
        Me.cmbRelation.Name = "cmbRelation"
        '
        'UltraLabel2
        '
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.UltraLabel2.Appearance = Appearance5
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'cmbLocator2
        '
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(251, Byte), Integer))
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = ""
        Me.cmbLocator2.Appearance = Appearance6
        Me.cmbLocator2.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cmbLocator2.DropDownListWidth = -1
        Me.cmbLocator2.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbLocator2, "cmbLocator2")
        Me.cmbLocator2.Name = "cmbLocator2"
        '
        'UltraLabel1
        '
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = ""
        Me.UltraLabel1.Appearance = Appearance7
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.DimGray
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.UltraPictureBox1, "UltraPictureBox1")
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.ScaleImage = Infragistics.Win.ScaleImage.Never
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
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "TAB_TEST"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.tabStdEval.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabStdEval.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'TestBar
        '
        resources.ApplyResources(Me.TestBar, "TestBar")
        Me.TestBar.Name = "TestBar"
        Me.TestBar.Tag = "600"
        '
        'dlgRelationEval
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TestBar)
        Me.Controls.Add(Me.tabStdEval)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgRelationEval"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.numMM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numReturns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.cmbLocator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRelation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLocator2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabStdEval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStdEval.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
