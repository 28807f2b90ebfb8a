<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDocReviewRule
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDocReviewRule))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.uceComparative = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblComparative = New System.Windows.Forms.Label()
        Me.lblNumPages = New System.Windows.Forms.Label()
        Me.lblRuleType = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnLocalizations = New Infragistics.Win.Misc.UltraButton()
        Me.btnProjSettings = New System.Windows.Forms.Button()
        Me.uceMethods = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uceSelectRule = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.nudNumPages = New System.Windows.Forms.NumericUpDown()
        Me.txtRuleFailureMessage = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.uceComparative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.uceMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceSelectRule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumPages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRuleFailureMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.Name = "btnHelp"
        '
        'uceComparative
        '
        Me.uceComparative.DropDownListWidth = -1
        Me.uceComparative.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = "ValueListItem0"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = "ValueListItem2"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.uceComparative.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        resources.ApplyResources(Me.uceComparative, "uceComparative")
        Me.uceComparative.Name = "uceComparative"
        '
        'lblComparative
        '
        Me.lblComparative.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblComparative, "lblComparative")
        Me.lblComparative.Name = "lblComparative"
        '
        'lblNumPages
        '
        Me.lblNumPages.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblNumPages, "lblNumPages")
        Me.lblNumPages.Name = "lblNumPages"
        '
        'lblRuleType
        '
        Me.lblRuleType.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRuleType, "lblRuleType")
        Me.lblRuleType.Name = "lblRuleType"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.btnLocalizations)
        Me.UltraGroupBox2.Controls.Add(Me.btnProjSettings)
        Me.UltraGroupBox2.Controls.Add(Me.uceMethods)
        Me.UltraGroupBox2.Controls.Add(Me.uceSelectRule)
        Me.UltraGroupBox2.Controls.Add(Me.nudNumPages)
        Me.UltraGroupBox2.Controls.Add(Me.txtRuleFailureMessage)
        Me.UltraGroupBox2.Controls.Add(Me.lblNumPages)
        Me.UltraGroupBox2.Controls.Add(Me.lblRuleType)
        Me.UltraGroupBox2.Controls.Add(Me.lblComparative)
        Me.UltraGroupBox2.Controls.Add(Me.uceComparative)
        Me.UltraGroupBox2.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'btnLocalizations
        '
        Appearance12.Image = My.Resources.Resources.Localization
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.btnLocalizations.Appearance = Appearance12
        Me.btnLocalizations.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnLocalizations, "btnLocalizations")
        Me.btnLocalizations.Name = "btnLocalizations"
        '
        'btnProjSettings
        '
        resources.ApplyResources(Me.btnProjSettings, "btnProjSettings")
        Me.btnProjSettings.Name = "btnProjSettings"
        Me.btnProjSettings.UseVisualStyleBackColor = True
        '
        'uceMethods
        '
        Me.uceMethods.DropDownListWidth = -1
        Me.uceMethods.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceMethods, "uceMethods")
        Me.uceMethods.Name = "uceMethods"
        '
        'uceSelectRule
        '
        Me.uceSelectRule.DropDownListWidth = -1
        Me.uceSelectRule.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceSelectRule, "uceSelectRule")
        Me.uceSelectRule.Name = "uceSelectRule"
        '
        'nudNumPages
        '
        resources.ApplyResources(Me.nudNumPages, "nudNumPages")
        Me.nudNumPages.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudNumPages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumPages.Name = "nudNumPages"
        Me.nudNumPages.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtRuleFailureMessage
        '
        Appearance5.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        Me.txtRuleFailureMessage.Appearance = Appearance5
        Me.txtRuleFailureMessage.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRuleFailureMessage, "txtRuleFailureMessage")
        Me.txtRuleFailureMessage.Name = "txtRuleFailureMessage"
        '
        'dlgDocReviewRule
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDocReviewRule"
        Me.ShowInTaskbar = False
        CType(Me.uceComparative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.uceMethods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceSelectRule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumPages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRuleFailureMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uceComparative As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblComparative As System.Windows.Forms.Label
    Friend WithEvents lblNumPages As System.Windows.Forms.Label
    Friend WithEvents lblRuleType As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtRuleFailureMessage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents nudNumPages As System.Windows.Forms.NumericUpDown
    Friend WithEvents uceSelectRule As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uceMethods As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnProjSettings As Button
    Friend WithEvents btnLocalizations As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip As ToolTip
End Class
