Partial Class ctlAmountAdvanced
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbxSearchConf As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxSearchConf_Panel As System.Windows.Forms.Panel
    Friend WithEvents tbSearchConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtSearchConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gbEvalConf_Panel As System.Windows.Forms.Panel
    Friend WithEvents gbEvalConf As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbEvalConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtEvalConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDeleteCurrency As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddCuurency As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtResult As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtAbbr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CurrenciesTree As System.Windows.Forms.ListView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAmountAdvanced))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.gbxSearchConf = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbSearchConf = New Galtarix.Shared.TrackBar()
        Me.txtSearchConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxSearchConf_Panel = New System.Windows.Forms.Panel()
        Me.gbEvalConf_Panel = New System.Windows.Forms.Panel()
        Me.gbEvalConf = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tbEvalConf = New Galtarix.Shared.TrackBar()
        Me.txtEvalConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnDeleteCurrency = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddCuurency = New Infragistics.Win.Misc.UltraButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtResult = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAbbr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CurrenciesTree = New System.Windows.Forms.ListView()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optTrainingType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbWeakKeywordDict = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmbWeakKeywordDict = New System.Windows.Forms.ComboBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.gbxSearchConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSearchConf.SuspendLayout()
        CType(Me.txtSearchConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSearchConf_Panel.SuspendLayout()
        Me.gbEvalConf_Panel.SuspendLayout()
        CType(Me.gbEvalConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEvalConf.SuspendLayout()
        CType(Me.txtEvalConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAbbr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.optTrainingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbWeakKeywordDict, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWeakKeywordDict.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxSearchConf
        '
        Me.gbxSearchConf.AccessibleDescription = Nothing
        Me.gbxSearchConf.AccessibleName = Nothing
        resources.ApplyResources(Me.gbxSearchConf, "gbxSearchConf")
        Me.gbxSearchConf.BackgroundImage = Nothing
        Me.gbxSearchConf.Controls.Add(Me.tbSearchConf)
        Me.gbxSearchConf.Controls.Add(Me.txtSearchConf)
        Me.gbxSearchConf.Font = Nothing
        Me.gbxSearchConf.Name = "gbxSearchConf"
        Me.gbxSearchConf.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbSearchConf
        '
        Me.tbSearchConf.AccessibleDescription = Nothing
        Me.tbSearchConf.AccessibleName = Nothing
        resources.ApplyResources(Me.tbSearchConf, "tbSearchConf")
        Me.tbSearchConf.BackColor = System.Drawing.Color.Transparent
        Me.tbSearchConf.BackgroundImage = Nothing
        Me.tbSearchConf.Font = Nothing
        Me.tbSearchConf.LargeChange = 10
        Me.tbSearchConf.Maximum = 100
        Me.tbSearchConf.Name = "tbSearchConf"
        Me.tbSearchConf.TickFrequency = 10
        '
        'txtSearchConf
        '
        Me.txtSearchConf.AccessibleDescription = Nothing
        Me.txtSearchConf.AccessibleName = Nothing
        resources.ApplyResources(Me.txtSearchConf, "txtSearchConf")
        Me.txtSearchConf.BackgroundImage = Nothing
        Me.txtSearchConf.Font = Nothing
        Me.txtSearchConf.Name = "txtSearchConf"
        '
        'gbxSearchConf_Panel
        '
        Me.gbxSearchConf_Panel.AccessibleDescription = Nothing
        Me.gbxSearchConf_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.gbxSearchConf_Panel, "gbxSearchConf_Panel")
        Me.gbxSearchConf_Panel.BackgroundImage = Nothing
        Me.gbxSearchConf_Panel.Controls.Add(Me.gbxSearchConf)
        Me.gbxSearchConf_Panel.Font = Nothing
        Me.gbxSearchConf_Panel.Name = "gbxSearchConf_Panel"
        '
        'gbEvalConf_Panel
        '
        Me.gbEvalConf_Panel.AccessibleDescription = Nothing
        Me.gbEvalConf_Panel.AccessibleName = Nothing
        resources.ApplyResources(Me.gbEvalConf_Panel, "gbEvalConf_Panel")
        Me.gbEvalConf_Panel.BackgroundImage = Nothing
        Me.gbEvalConf_Panel.Controls.Add(Me.gbEvalConf)
        Me.gbEvalConf_Panel.Font = Nothing
        Me.gbEvalConf_Panel.Name = "gbEvalConf_Panel"
        '
        'gbEvalConf
        '
        Me.gbEvalConf.AccessibleDescription = Nothing
        Me.gbEvalConf.AccessibleName = Nothing
        resources.ApplyResources(Me.gbEvalConf, "gbEvalConf")
        Me.gbEvalConf.BackgroundImage = Nothing
        Me.gbEvalConf.Controls.Add(Me.tbEvalConf)
        Me.gbEvalConf.Controls.Add(Me.txtEvalConf)
        Me.gbEvalConf.Font = Nothing
        Me.gbEvalConf.Name = "gbEvalConf"
        Me.gbEvalConf.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbEvalConf
        '
        Me.tbEvalConf.AccessibleDescription = Nothing
        Me.tbEvalConf.AccessibleName = Nothing
        resources.ApplyResources(Me.tbEvalConf, "tbEvalConf")
        Me.tbEvalConf.BackColor = System.Drawing.Color.Transparent
        Me.tbEvalConf.BackgroundImage = Nothing
        Me.tbEvalConf.Font = Nothing
        Me.tbEvalConf.LargeChange = 10
        Me.tbEvalConf.Maximum = 100
        Me.tbEvalConf.Name = "tbEvalConf"
        Me.tbEvalConf.TickFrequency = 10
        '
        'txtEvalConf
        '
        Me.txtEvalConf.AccessibleDescription = Nothing
        Me.txtEvalConf.AccessibleName = Nothing
        resources.ApplyResources(Me.txtEvalConf, "txtEvalConf")
        Me.txtEvalConf.BackgroundImage = Nothing
        Me.txtEvalConf.Font = Nothing
        Me.txtEvalConf.Name = "txtEvalConf"
        '
        'btnDeleteCurrency
        '
        Me.btnDeleteCurrency.AccessibleDescription = Nothing
        Me.btnDeleteCurrency.AccessibleName = Nothing
        resources.ApplyResources(Me.btnDeleteCurrency, "btnDeleteCurrency")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnDeleteCurrency.Appearance = Appearance1
        Me.btnDeleteCurrency.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnDeleteCurrency.BackgroundImage = Nothing
        Me.btnDeleteCurrency.Font = Nothing
        Me.btnDeleteCurrency.Name = "btnDeleteCurrency"
        '
        'btnAddCuurency
        '
        Me.btnAddCuurency.AccessibleDescription = Nothing
        Me.btnAddCuurency.AccessibleName = Nothing
        resources.ApplyResources(Me.btnAddCuurency, "btnAddCuurency")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnAddCuurency.Appearance = Appearance2
        Me.btnAddCuurency.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnAddCuurency.BackgroundImage = Nothing
        Me.btnAddCuurency.Font = Nothing
        Me.btnAddCuurency.Name = "btnAddCuurency"
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = Nothing
        Me.Label6.AccessibleName = Nothing
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = Nothing
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = Nothing
        Me.Label5.AccessibleName = Nothing
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = Nothing
        Me.Label5.Name = "Label5"
        '
        'txtResult
        '
        Me.txtResult.AccessibleDescription = Nothing
        Me.txtResult.AccessibleName = Nothing
        resources.ApplyResources(Me.txtResult, "txtResult")
        Me.txtResult.BackgroundImage = Nothing
        Me.txtResult.Font = Nothing
        Me.txtResult.Name = "txtResult"
        '
        'txtAbbr
        '
        Me.txtAbbr.AccessibleDescription = Nothing
        Me.txtAbbr.AccessibleName = Nothing
        resources.ApplyResources(Me.txtAbbr, "txtAbbr")
        Me.txtAbbr.BackgroundImage = Nothing
        Me.txtAbbr.Font = Nothing
        Me.txtAbbr.Name = "txtAbbr"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.AccessibleDescription = Nothing
        Me.UltraGroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.BackgroundImage = Nothing
        Me.UltraGroupBox1.Controls.Add(Me.CurrenciesTree)
        Me.UltraGroupBox1.Controls.Add(Me.btnAddCuurency)
        Me.UltraGroupBox1.Controls.Add(Me.Label6)
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Controls.Add(Me.txtResult)
        Me.UltraGroupBox1.Controls.Add(Me.txtAbbr)
        Me.UltraGroupBox1.Controls.Add(Me.btnDeleteCurrency)
        Me.UltraGroupBox1.Font = Nothing
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'CurrenciesTree
        '
        Me.CurrenciesTree.AccessibleDescription = Nothing
        Me.CurrenciesTree.AccessibleName = Nothing
        resources.ApplyResources(Me.CurrenciesTree, "CurrenciesTree")
        Me.CurrenciesTree.BackgroundImage = Nothing
        Me.CurrenciesTree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CurrenciesTree.Font = Nothing
        Me.CurrenciesTree.MultiSelect = False
        Me.CurrenciesTree.Name = "CurrenciesTree"
        Me.CurrenciesTree.UseCompatibleStateImageBehavior = False
        Me.CurrenciesTree.View = System.Windows.Forms.View.Details
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.optTrainingType)
        Me.GroupBox1.Font = Nothing
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optTrainingType
        '
        Me.optTrainingType.AccessibleDescription = Nothing
        Me.optTrainingType.AccessibleName = Nothing
        resources.ApplyResources(Me.optTrainingType, "optTrainingType")
        Appearance3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.optTrainingType.Appearance = Appearance3
        Me.optTrainingType.BackColor = System.Drawing.Color.White
        Me.optTrainingType.BackColorInternal = System.Drawing.Color.White
        Me.optTrainingType.BackgroundImage = Nothing
        Me.optTrainingType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optTrainingType.Font = Nothing
        ValueListItem1.DataValue = "Default Item"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem3.DataValue = "ValueListItem2"
        Me.optTrainingType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optTrainingType.ItemSpacingVertical = 8
        Me.optTrainingType.Name = "optTrainingType"
        Me.optTrainingType.TextIndentation = 8
        '
        'gbWeakKeywordDict
        '
        Me.gbWeakKeywordDict.AccessibleDescription = Nothing
        Me.gbWeakKeywordDict.AccessibleName = Nothing
        resources.ApplyResources(Me.gbWeakKeywordDict, "gbWeakKeywordDict")
        Me.gbWeakKeywordDict.BackgroundImage = Nothing
        Me.gbWeakKeywordDict.Controls.Add(Me.cmbWeakKeywordDict)
        Me.gbWeakKeywordDict.Font = Nothing
        Me.gbWeakKeywordDict.Name = "gbWeakKeywordDict"
        Me.gbWeakKeywordDict.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cmbWeakKeywordDict
        '
        Me.cmbWeakKeywordDict.AccessibleDescription = Nothing
        Me.cmbWeakKeywordDict.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbWeakKeywordDict, "cmbWeakKeywordDict")
        Me.cmbWeakKeywordDict.BackgroundImage = Nothing
        Me.cmbWeakKeywordDict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWeakKeywordDict.Font = Nothing
        Me.cmbWeakKeywordDict.FormattingEnabled = True
        Me.cmbWeakKeywordDict.Name = "cmbWeakKeywordDict"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ctlAmountAdvanced
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.gbWeakKeywordDict)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.gbEvalConf_Panel)
        Me.Controls.Add(Me.gbxSearchConf_Panel)
        Me.Font = Nothing
        Me.Name = "ctlAmountAdvanced"
        CType(Me.gbxSearchConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSearchConf.ResumeLayout(False)
        Me.gbxSearchConf.PerformLayout()
        CType(Me.txtSearchConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSearchConf_Panel.ResumeLayout(False)
        Me.gbEvalConf_Panel.ResumeLayout(False)
        CType(Me.gbEvalConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEvalConf.ResumeLayout(False)
        Me.gbEvalConf.PerformLayout()
        CType(Me.txtEvalConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAbbr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.optTrainingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbWeakKeywordDict, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWeakKeywordDict.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optTrainingType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbWeakKeywordDict As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbWeakKeywordDict As System.Windows.Forms.ComboBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
