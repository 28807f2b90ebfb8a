<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgFolderStructRule
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkWarningOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgFolderStructRule))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.chkWarningOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.uceComparative = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblComparative = New System.Windows.Forms.Label()
        Me.lblNumDocs = New System.Windows.Forms.Label()
        Me.lblRuleType = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnProjSettings = New System.Windows.Forms.Button()
        Me.uceMethods = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.nudNumDocs = New System.Windows.Forms.NumericUpDown()
        Me.uceSelectRule = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lbNumOnly = New System.Windows.Forms.Label()
        Me.lblClass = New System.Windows.Forms.Label()
        Me.uceDocumentClass = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtRuleFailureMessage = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnLocalizations = New Infragistics.Win.Misc.UltraButton()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.uceComparative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.uceMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceSelectRule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceDocumentClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRuleFailureMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkWarningOnly
        '
        Me.chkWarningOnly.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkWarningOnly.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkWarningOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        resources.ApplyResources(Me.chkWarningOnly, "chkWarningOnly")
        Me.chkWarningOnly.Name = "chkWarningOnly"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        '
        'btnHelp
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance1
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        '
        'uceComparative
        '
        Me.uceComparative.DropDownListWidth = -1
        Me.uceComparative.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem3.DataValue = "ValueListItem0"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem4.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem4, "ValueListItem4")
        ValueListItem4.ForceApplyResources = ""
        ValueListItem5.DataValue = "ValueListItem2"
        resources.ApplyResources(ValueListItem5, "ValueListItem5")
        ValueListItem5.ForceApplyResources = ""
        Me.uceComparative.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5})
        resources.ApplyResources(Me.uceComparative, "uceComparative")
        Me.uceComparative.Name = "uceComparative"
        '
        'lblComparative
        '
        Me.lblComparative.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblComparative, "lblComparative")
        Me.lblComparative.Name = "lblComparative"
        '
        'lblNumDocs
        '
        Me.lblNumDocs.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblNumDocs, "lblNumDocs")
        Me.lblNumDocs.Name = "lblNumDocs"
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
        Me.UltraGroupBox2.Controls.Add(Me.btnProjSettings)
        Me.UltraGroupBox2.Controls.Add(Me.uceMethods)
        Me.UltraGroupBox2.Controls.Add(Me.nudNumDocs)
        Me.UltraGroupBox2.Controls.Add(Me.uceSelectRule)
        Me.UltraGroupBox2.Controls.Add(Me.lbNumOnly)
        Me.UltraGroupBox2.Controls.Add(Me.lblClass)
        Me.UltraGroupBox2.Controls.Add(Me.uceDocumentClass)
        Me.UltraGroupBox2.Controls.Add(Me.txtRuleFailureMessage)
        Me.UltraGroupBox2.Controls.Add(Me.Label5)
        Me.UltraGroupBox2.Controls.Add(Me.lblNumDocs)
        Me.UltraGroupBox2.Controls.Add(Me.lblRuleType)
        Me.UltraGroupBox2.Controls.Add(Me.lblComparative)
        Me.UltraGroupBox2.Controls.Add(Me.uceComparative)
        Me.UltraGroupBox2.Controls.Add(Me.chkWarningOnly)
        Me.UltraGroupBox2.Controls.Add(Me.btnLocalizations)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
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
        'nudNumDocs
        '
        resources.ApplyResources(Me.nudNumDocs, "nudNumDocs")
        Me.nudNumDocs.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudNumDocs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumDocs.Name = "nudNumDocs"
        Me.nudNumDocs.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'uceSelectRule
        '
        Me.uceSelectRule.DropDownListWidth = -1
        Me.uceSelectRule.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceSelectRule, "uceSelectRule")
        Me.uceSelectRule.Name = "uceSelectRule"
        '
        'lbNumOnly
        '
        Me.lbNumOnly.BackColor = System.Drawing.Color.Transparent
        Me.lbNumOnly.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lbNumOnly, "lbNumOnly")
        Me.lbNumOnly.Name = "lbNumOnly"
        '
        'lblClass
        '
        Me.lblClass.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblClass, "lblClass")
        Me.lblClass.Name = "lblClass"
        '
        'uceDocumentClass
        '
        Me.uceDocumentClass.DropDownListWidth = -1
        Me.uceDocumentClass.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceDocumentClass, "uceDocumentClass")
        Me.uceDocumentClass.Name = "uceDocumentClass"
        Me.uceDocumentClass.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        '
        'txtRuleFailureMessage
        '
        Appearance2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.txtRuleFailureMessage.Appearance = Appearance2
        Me.txtRuleFailureMessage.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRuleFailureMessage, "txtRuleFailureMessage")
        Me.txtRuleFailureMessage.Name = "txtRuleFailureMessage"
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
        'dlgFolderStructRule
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFolderStructRule"
        Me.ShowInTaskbar = False
        CType(Me.uceComparative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.uceMethods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceSelectRule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceDocumentClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRuleFailureMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uceComparative As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblComparative As System.Windows.Forms.Label
    Friend WithEvents lblNumDocs As System.Windows.Forms.Label
    Friend WithEvents lblRuleType As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtRuleFailureMessage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblClass As System.Windows.Forms.Label
    Friend WithEvents uceDocumentClass As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lbNumOnly As System.Windows.Forms.Label
    Friend WithEvents uceSelectRule As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents nudNumDocs As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnProjSettings As System.Windows.Forms.Button
    Friend WithEvents uceMethods As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnLocalizations As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
