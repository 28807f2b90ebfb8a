<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgFolderFieldOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtDefaultValue As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkDefault As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDefineFormats As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uceFieldFormatting As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpFormatting As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents uceGroupName As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDisplayName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkForceCapital As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents WarningProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents WarningProvider2 As System.Windows.Forms.ErrorProvider
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgFolderFieldOptions))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.chkDefault = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDefaultValue = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.grpFormatting = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkForceCapital = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnDefineFormats = New Infragistics.Win.Misc.UltraButton()
        Me.uceFieldFormatting = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnLocalizations = New Infragistics.Win.Misc.UltraButton()
        Me.uceGroupName = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDisplayName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkAlwaysValid = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkMustConfirmField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpVerification = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkDoubleKeyingShowValues = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfirmWithoutChange = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkVerification = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optVerificationMode = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.WarningProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.WarningProvider2 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormatting.SuspendLayout()
        CType(Me.chkForceCapital, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceFieldFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.uceGroupName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisplayName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.chkAlwaysValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMustConfirmField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVerification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVerification.SuspendLayout()
        CType(Me.chkDoubleKeyingShowValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkConfirmWithoutChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optVerificationMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarningProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarningProvider2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'chkDefault
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.chkDefault.Appearance = Appearance5
        Me.chkDefault.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDefault, "chkDefault")
        Me.chkDefault.Name = "chkDefault"
        '
        'txtDefaultValue
        '
        resources.ApplyResources(Me.txtDefaultValue, "txtDefaultValue")
        Me.txtDefaultValue.Name = "txtDefaultValue"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'grpFormatting
        '
        Me.grpFormatting.Controls.Add(Me.chkForceCapital)
        Me.grpFormatting.Controls.Add(Me.btnDefineFormats)
        Me.grpFormatting.Controls.Add(Me.uceFieldFormatting)
        Me.grpFormatting.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.grpFormatting, "grpFormatting")
        Me.grpFormatting.Name = "grpFormatting"
        Me.grpFormatting.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'chkForceCapital
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = ""
        Me.chkForceCapital.Appearance = Appearance6
        Me.chkForceCapital.BackColor = System.Drawing.Color.Transparent
        Me.chkForceCapital.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkForceCapital, "chkForceCapital")
        Me.chkForceCapital.Name = "chkForceCapital"
        '
        'btnDefineFormats
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance21, "Appearance21")
        Appearance21.ForceApplyResources = ""
        Me.btnDefineFormats.Appearance = Appearance21
        Me.btnDefineFormats.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDefineFormats, "btnDefineFormats")
        Me.btnDefineFormats.Name = "btnDefineFormats"
        '
        'uceFieldFormatting
        '
        Me.uceFieldFormatting.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceFieldFormatting, "uceFieldFormatting")
        Me.uceFieldFormatting.Name = "uceFieldFormatting"
        Me.uceFieldFormatting.ShowOverflowIndicator = True
        '
        'Label4
        '
        Me.Label4.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.chkDefault)
        Me.UltraGroupBox1.Controls.Add(Me.txtDefaultValue)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance23.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.Help_16_256
        resources.ApplyResources(Appearance23, "Appearance23")
        Appearance23.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance23
        Me.btnHelp.Name = "btnHelp"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.btnLocalizations)
        Me.UltraGroupBox2.Controls.Add(Me.uceGroupName)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox2.Controls.Add(Me.txtDisplayName)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel2)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'btnLocalizations
        '
        Appearance12.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.Localization
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.btnLocalizations.Appearance = Appearance12
        Me.btnLocalizations.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.btnLocalizations, CType(resources.GetObject("btnLocalizations.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnLocalizations, CType(resources.GetObject("btnLocalizations.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnLocalizations, CType(resources.GetObject("btnLocalizations.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.btnLocalizations, "btnLocalizations")
        Me.btnLocalizations.Name = "btnLocalizations"
        '
        'uceGroupName
        '
        resources.ApplyResources(Me.uceGroupName, "uceGroupName")
        Me.uceGroupName.Name = "uceGroupName"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'txtDisplayName
        '
        resources.ApplyResources(Me.txtDisplayName, "txtDisplayName")
        Me.txtDisplayName.Name = "txtDisplayName"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.chkAlwaysValid)
        Me.UltraGroupBox3.Controls.Add(Me.chkMustConfirmField)
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'chkAlwaysValid
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.chkAlwaysValid.Appearance = Appearance1
        Me.chkAlwaysValid.BackColor = System.Drawing.Color.Transparent
        Me.chkAlwaysValid.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAlwaysValid, "chkAlwaysValid")
        Me.chkAlwaysValid.Name = "chkAlwaysValid"
        '
        'chkMustConfirmField
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.chkMustConfirmField.Appearance = Appearance2
        Me.chkMustConfirmField.BackColor = System.Drawing.Color.Transparent
        Me.chkMustConfirmField.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkMustConfirmField, "chkMustConfirmField")
        Me.chkMustConfirmField.Name = "chkMustConfirmField"
        '
        'grpVerification
        '
        resources.ApplyResources(Me.grpVerification, "grpVerification")
        Me.grpVerification.Controls.Add(Me.chkDoubleKeyingShowValues)
        Me.grpVerification.Controls.Add(Me.chkConfirmWithoutChange)
        Me.grpVerification.Controls.Add(Me.chkVerification)
        Me.grpVerification.Controls.Add(Me.optVerificationMode)
        Me.grpVerification.Name = "grpVerification"
        Me.grpVerification.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'chkDoubleKeyingShowValues
        '
        Me.chkDoubleKeyingShowValues.BackColor = System.Drawing.Color.Transparent
        Me.chkDoubleKeyingShowValues.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDoubleKeyingShowValues, "chkDoubleKeyingShowValues")
        Me.chkDoubleKeyingShowValues.Name = "chkDoubleKeyingShowValues"
        '
        'chkConfirmWithoutChange
        '
        Me.chkConfirmWithoutChange.BackColor = System.Drawing.Color.Transparent
        Me.chkConfirmWithoutChange.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkConfirmWithoutChange, "chkConfirmWithoutChange")
        Me.chkConfirmWithoutChange.Name = "chkConfirmWithoutChange"
        '
        'chkVerification
        '
        Me.chkVerification.BackColor = System.Drawing.Color.Transparent
        Me.chkVerification.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkVerification, "chkVerification")
        Me.chkVerification.Name = "chkVerification"
        '
        'optVerificationMode
        '
        Appearance4.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance4.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.optVerificationMode.Appearance = Appearance4
        Me.optVerificationMode.BackColor = System.Drawing.Color.Transparent
        Me.optVerificationMode.BackColorInternal = System.Drawing.Color.Transparent
        ValueListItem1.DataValue = "Confirm"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "DoubleKeying"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = "ReadOnly"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.optVerificationMode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optVerificationMode.ItemSpacingVertical = 35
        resources.ApplyResources(Me.optVerificationMode, "optVerificationMode")
        Me.optVerificationMode.Name = "optVerificationMode"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'WarningProvider1
        '
        Me.WarningProvider1.ContainerControl = Me
        resources.ApplyResources(Me.WarningProvider1, "WarningProvider1")
        '
        'WarningProvider2
        '
        Me.WarningProvider2.ContainerControl = Me
        resources.ApplyResources(Me.WarningProvider2, "WarningProvider2")
        '
        'dlgFolderFieldOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpVerification)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.grpFormatting)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFolderFieldOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormatting.ResumeLayout(False)
        Me.grpFormatting.PerformLayout()
        CType(Me.chkForceCapital, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceFieldFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.uceGroupName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisplayName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.chkAlwaysValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMustConfirmField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVerification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVerification.ResumeLayout(False)
        CType(Me.chkDoubleKeyingShowValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkConfirmWithoutChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optVerificationMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarningProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarningProvider2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkMustConfirmField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAlwaysValid As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpVerification As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkVerification As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkConfirmWithoutChange As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDoubleKeyingShowValues As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optVerificationMode As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents btnLocalizations As Infragistics.Win.Misc.UltraButton
End Class
