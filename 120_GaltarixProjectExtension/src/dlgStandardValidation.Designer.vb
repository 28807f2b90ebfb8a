<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgStandardValidation
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblErrMessage As System.Windows.Forms.Label
    Friend WithEvents btnValidate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uceCheckMinLength As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uceCheckMaxLength As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uneMinLength As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMaxLength As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtAllowedCharacters As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents uceCheckAllowedChars As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents errInvalid As System.Windows.Forms.ErrorProvider
    Friend WithEvents errValid As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtDisallowedCharacters As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uceCheckDisallowedChars As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uceAllowEmptyField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgStandardValidation))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.errInvalid = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.uceCheckMinLength = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.btnValidate = New Infragistics.Win.Misc.UltraButton()
        Me.txtInput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uceCheckMaxLength = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uceCheckAllowedChars = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneMinLength = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMaxLength = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtAllowedCharacters = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.uceAllowEmptyField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDisallowedCharacters = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uceCheckDisallowedChars = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.errValid = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceCheckMinLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceCheckMaxLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceCheckAllowedChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMinLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMaxLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAllowedCharacters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.uceAllowEmptyField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisallowedCharacters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceCheckDisallowedChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'errInvalid
        '
        Me.errInvalid.ContainerControl = Me
        resources.ApplyResources(Me.errInvalid, "errInvalid")
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'uceCheckMinLength
        '
        Me.uceCheckMinLength.BackColor = System.Drawing.Color.Transparent
        Me.uceCheckMinLength.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceCheckMinLength, "uceCheckMinLength")
        Me.uceCheckMinLength.Name = "uceCheckMinLength"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.Name = "btnHelp"
        '
        'lblErrMessage
        '
        Me.lblErrMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblErrMessage, "lblErrMessage")
        Me.lblErrMessage.Name = "lblErrMessage"
        '
        'btnValidate
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Right
        Me.btnValidate.Appearance = Appearance2
        Me.btnValidate.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnValidate, "btnValidate")
        Me.btnValidate.Name = "btnValidate"
        '
        'txtInput
        '
        resources.ApplyResources(Me.txtInput, "txtInput")
        Me.txtInput.Name = "txtInput"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uceCheckMaxLength
        '
        Me.uceCheckMaxLength.BackColor = System.Drawing.Color.Transparent
        Me.uceCheckMaxLength.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceCheckMaxLength, "uceCheckMaxLength")
        Me.uceCheckMaxLength.Name = "uceCheckMaxLength"
        '
        'uceCheckAllowedChars
        '
        Me.uceCheckAllowedChars.BackColor = System.Drawing.Color.Transparent
        Me.uceCheckAllowedChars.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceCheckAllowedChars, "uceCheckAllowedChars")
        Me.uceCheckAllowedChars.Name = "uceCheckAllowedChars"
        '
        'uneMinLength
        '
        resources.ApplyResources(Me.uneMinLength, "uneMinLength")
        Me.uneMinLength.MaxValue = CType(10000, Object)
        Me.uneMinLength.MinValue = CType(1, Object)
        Me.uneMinLength.Name = "uneMinLength"
        Me.uneMinLength.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMinLength.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneMinLength.Value = CType(1, Object)
        '
        'uneMaxLength
        '
        resources.ApplyResources(Me.uneMaxLength, "uneMaxLength")
        Me.uneMaxLength.MaxValue = CType(10000, Object)
        Me.uneMaxLength.MinValue = CType(1, Object)
        Me.uneMaxLength.Name = "uneMaxLength"
        Me.uneMaxLength.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMaxLength.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneMaxLength.Value = CType(1, Object)
        '
        'txtAllowedCharacters
        '
        resources.ApplyResources(Me.txtAllowedCharacters, "txtAllowedCharacters")
        Me.txtAllowedCharacters.Name = "txtAllowedCharacters"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.uceAllowEmptyField)
        Me.UltraGroupBox1.Controls.Add(Me.txtDisallowedCharacters)
        Me.UltraGroupBox1.Controls.Add(Me.uceCheckDisallowedChars)
        Me.UltraGroupBox1.Controls.Add(Me.uneMinLength)
        Me.UltraGroupBox1.Controls.Add(Me.uneMaxLength)
        Me.UltraGroupBox1.Controls.Add(Me.txtAllowedCharacters)
        Me.UltraGroupBox1.Controls.Add(Me.uceCheckMinLength)
        Me.UltraGroupBox1.Controls.Add(Me.uceCheckMaxLength)
        Me.UltraGroupBox1.Controls.Add(Me.uceCheckAllowedChars)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'uceAllowEmptyField
        '
        Me.uceAllowEmptyField.BackColor = System.Drawing.Color.Transparent
        Me.uceAllowEmptyField.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceAllowEmptyField, "uceAllowEmptyField")
        Me.uceAllowEmptyField.Name = "uceAllowEmptyField"
        '
        'txtDisallowedCharacters
        '
        resources.ApplyResources(Me.txtDisallowedCharacters, "txtDisallowedCharacters")
        Me.txtDisallowedCharacters.Name = "txtDisallowedCharacters"
        '
        'uceCheckDisallowedChars
        '
        Me.uceCheckDisallowedChars.BackColor = System.Drawing.Color.Transparent
        Me.uceCheckDisallowedChars.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceCheckDisallowedChars, "uceCheckDisallowedChars")
        Me.uceCheckDisallowedChars.Name = "uceCheckDisallowedChars"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.btnValidate)
        Me.UltraGroupBox2.Controls.Add(Me.txtInput)
        Me.UltraGroupBox2.Controls.Add(Me.Label3)
        Me.UltraGroupBox2.Controls.Add(Me.lblErrMessage)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'errValid
        '
        Me.errValid.ContainerControl = Me
        resources.ApplyResources(Me.errValid, "errValid")
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UltraToolTipManager1.InitialDelay = 200
        Me.UltraToolTipManager1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        Me.UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        '
        'dlgStandardValidation
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgStandardValidation"
        Me.ShowInTaskbar = False
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceCheckMinLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceCheckMaxLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceCheckAllowedChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMinLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMaxLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAllowedCharacters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.uceAllowEmptyField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisallowedCharacters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceCheckDisallowedChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
