Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl_Banking_item
    Inherits System.Windows.Forms.UserControl

    'ctl_Banking_item overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctl_Banking_item))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.groupBoxBankingItem = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label_ConfReward_BankingDetails = New System.Windows.Forms.Label()
        Me.Label_Threshold_BankingDetails = New System.Windows.Forms.Label()
        Me.numBonusVal = New System.Windows.Forms.NumericUpDown()
        Me.numThresholdVal = New System.Windows.Forms.NumericUpDown()
        Me.Label_DatabaseColumn = New Infragistics.Win.Misc.UltraLabel()
        Me.cmb_BD_DB_col = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label_Formatter = New Infragistics.Win.Misc.UltraLabel()
        Me.Label_Input_Format_Locator = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbInputFL = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.groupBoxBankingItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBoxBankingItem.SuspendLayout()
        CType(Me.numBonusVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numThresholdVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_BD_DB_col, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInputFL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupBoxBankingItem
        '
        Me.groupBoxBankingItem.Controls.Add(Me.Label_ConfReward_BankingDetails)
        Me.groupBoxBankingItem.Controls.Add(Me.Label_Threshold_BankingDetails)
        Me.groupBoxBankingItem.Controls.Add(Me.numBonusVal)
        Me.groupBoxBankingItem.Controls.Add(Me.numThresholdVal)
        Me.groupBoxBankingItem.Controls.Add(Me.Label_DatabaseColumn)
        Me.groupBoxBankingItem.Controls.Add(Me.cmb_BD_DB_col)
        Me.groupBoxBankingItem.Controls.Add(Me.cmbFormatter)
        Me.groupBoxBankingItem.Controls.Add(Me.Label_Formatter)
        Me.groupBoxBankingItem.Controls.Add(Me.Label_Input_Format_Locator)
        Me.groupBoxBankingItem.Controls.Add(Me.cmbInputFL)
        resources.ApplyResources(Me.groupBoxBankingItem, "groupBoxBankingItem")
        Me.groupBoxBankingItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.groupBoxBankingItem.Name = "groupBoxBankingItem"
        Me.groupBoxBankingItem.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label_ConfReward_BankingDetails
        '
        resources.ApplyResources(Me.Label_ConfReward_BankingDetails, "Label_ConfReward_BankingDetails")
        Me.Label_ConfReward_BankingDetails.Name = "Label_ConfReward_BankingDetails"
        '
        'Label_Threshold_BankingDetails
        '
        resources.ApplyResources(Me.Label_Threshold_BankingDetails, "Label_Threshold_BankingDetails")
        Me.Label_Threshold_BankingDetails.Name = "Label_Threshold_BankingDetails"
        '
        'numBonusVal
        '
        resources.ApplyResources(Me.numBonusVal, "numBonusVal")
        Me.numBonusVal.Name = "numBonusVal"
        Me.numBonusVal.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'numThresholdVal
        '
        resources.ApplyResources(Me.numThresholdVal, "numThresholdVal")
        Me.numThresholdVal.Name = "numThresholdVal"
        Me.numThresholdVal.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label_DatabaseColumn
        '
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "FontData|"
        Me.Label_DatabaseColumn.Appearance = Appearance5
        Me.Label_DatabaseColumn.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label_DatabaseColumn, "Label_DatabaseColumn")
        Me.Label_DatabaseColumn.Name = "Label_DatabaseColumn"
        '
        'cmb_BD_DB_col
        '
        Me.cmb_BD_DB_col.DropDownListWidth = -1
        Me.cmb_BD_DB_col.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmb_BD_DB_col.LimitToList = True
        resources.ApplyResources(Me.cmb_BD_DB_col, "cmb_BD_DB_col")
        Me.cmb_BD_DB_col.Name = "cmb_BD_DB_col"
        Me.cmb_BD_DB_col.ShowOverflowIndicator = True
        '
        'cmbFormatter
        '
        Me.cmbFormatter.DropDownListWidth = -1
        Me.cmbFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbFormatter.LimitToList = True
        resources.ApplyResources(Me.cmbFormatter, "cmbFormatter")
        Me.cmbFormatter.Name = "cmbFormatter"
        Me.cmbFormatter.ShowOverflowIndicator = True
        '
        'Label_Formatter
        '
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "FontData|"
        Me.Label_Formatter.Appearance = Appearance4
        Me.Label_Formatter.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label_Formatter, "Label_Formatter")
        Me.Label_Formatter.Name = "Label_Formatter"
        '
        'Label_Input_Format_Locator
        '
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "FontData|"
        Me.Label_Input_Format_Locator.Appearance = Appearance3
        Me.Label_Input_Format_Locator.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label_Input_Format_Locator, "Label_Input_Format_Locator")
        Me.Label_Input_Format_Locator.Name = "Label_Input_Format_Locator"
        '
        'cmbInputFL
        '
        Me.cmbInputFL.DropDownListWidth = -1
        Me.cmbInputFL.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbInputFL.LimitToList = True
        resources.ApplyResources(Me.cmbInputFL, "cmbInputFL")
        Me.cmbInputFL.Name = "cmbInputFL"
        Me.cmbInputFL.ShowOverflowIndicator = True
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WindowsVista
        '
        'ctl_Banking_item
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.groupBoxBankingItem)
        Me.Name = "ctl_Banking_item"
        resources.ApplyResources(Me, "$this")
        CType(Me.groupBoxBankingItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBoxBankingItem.ResumeLayout(False)
        Me.groupBoxBankingItem.PerformLayout()
        CType(Me.numBonusVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numThresholdVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_BD_DB_col, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInputFL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents groupBoxBankingItem As UltraGroupBox

    Friend WithEvents cmb_BD_DB_col As UltraComboEditor
    Friend WithEvents cmbFormatter As UltraComboEditor
    Friend WithEvents Label_Formatter As UltraLabel
    Friend WithEvents Label_Input_Format_Locator As UltraLabel
    Friend WithEvents cmbInputFL As UltraComboEditor
    Friend WithEvents Label_DatabaseColumn As UltraLabel
    Friend WithEvents numBonusVal As NumericUpDown
    Friend WithEvents numThresholdVal As NumericUpDown
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents Label_Threshold_BankingDetails As Label
    Friend WithEvents Label_ConfReward_BankingDetails As Label
End Class
