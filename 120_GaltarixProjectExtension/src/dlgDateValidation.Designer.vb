<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDateValidation
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents uneDaysBefore As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneDaysAfter As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents optRefDateType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents uceCheckDateBefore As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uceCheckDateAfter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbDateFormatters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents udteRefDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents btnValidate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblErrMessage As System.Windows.Forms.Label
    Friend WithEvents errValid As System.Windows.Forms.ErrorProvider
    Friend WithEvents errInvalid As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uceAllowEmptyField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDateValidation))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbDateFormatters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnValidate = New Infragistics.Win.Misc.UltraButton()
        Me.txtInput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.uceAllowEmptyField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uceCheckDateBefore = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneDaysBefore = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uceCheckDateAfter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneDaysAfter = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.optRefDateType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.udteRefDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.errValid = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.errInvalid = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.cmbDateFormatters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.uceAllowEmptyField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceCheckDateBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneDaysBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceCheckDateAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneDaysAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRefDateType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteRefDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'cmbDateFormatters
        '
        Me.cmbDateFormatters.DropDownListWidth = -1
        Me.cmbDateFormatters.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbDateFormatters, "cmbDateFormatters")
        Me.cmbDateFormatters.MaxLength = 0
        Me.cmbDateFormatters.Name = "cmbDateFormatters"
        '
        'btnHelp
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnHelp.Appearance = Appearance1
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.cmbDateFormatters)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.btnValidate)
        Me.UltraGroupBox2.Controls.Add(Me.txtInput)
        Me.UltraGroupBox2.Controls.Add(Me.Label1)
        Me.UltraGroupBox2.Controls.Add(Me.lblErrMessage)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblErrMessage
        '
        Me.lblErrMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblErrMessage, "lblErrMessage")
        Me.lblErrMessage.Name = "lblErrMessage"
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.uceAllowEmptyField)
        Me.UltraGroupBox3.Controls.Add(Me.Label3)
        Me.UltraGroupBox3.Controls.Add(Me.Label2)
        Me.UltraGroupBox3.Controls.Add(Me.uceCheckDateBefore)
        Me.UltraGroupBox3.Controls.Add(Me.uneDaysBefore)
        Me.UltraGroupBox3.Controls.Add(Me.uceCheckDateAfter)
        Me.UltraGroupBox3.Controls.Add(Me.uneDaysAfter)
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'uceAllowEmptyField
        '
        Me.uceAllowEmptyField.BackColor = System.Drawing.Color.Transparent
        Me.uceAllowEmptyField.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceAllowEmptyField, "uceAllowEmptyField")
        Me.uceAllowEmptyField.Name = "uceAllowEmptyField"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uceCheckDateBefore
        '
        Me.uceCheckDateBefore.BackColor = System.Drawing.Color.Transparent
        Me.uceCheckDateBefore.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceCheckDateBefore, "uceCheckDateBefore")
        Me.uceCheckDateBefore.Name = "uceCheckDateBefore"
        '
        'uneDaysBefore
        '
        resources.ApplyResources(Me.uneDaysBefore, "uneDaysBefore")
        Me.uneDaysBefore.MaxValue = 100000
        Me.uneDaysBefore.MinValue = 0
        Me.uneDaysBefore.Name = "uneDaysBefore"
        Me.uneDaysBefore.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneDaysBefore.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneDaysBefore.Value = 1
        '
        'uceCheckDateAfter
        '
        Me.uceCheckDateAfter.BackColor = System.Drawing.Color.Transparent
        Me.uceCheckDateAfter.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uceCheckDateAfter, "uceCheckDateAfter")
        Me.uceCheckDateAfter.Name = "uceCheckDateAfter"
        '
        'uneDaysAfter
        '
        resources.ApplyResources(Me.uneDaysAfter, "uneDaysAfter")
        Me.uneDaysAfter.MaxValue = 100000
        Me.uneDaysAfter.MinValue = 0
        Me.uneDaysAfter.Name = "uneDaysAfter"
        Me.uneDaysAfter.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneDaysAfter.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneDaysAfter.Value = 1
        '
        'optRefDateType
        '
        Me.optRefDateType.BackColor = System.Drawing.Color.Transparent
        Me.optRefDateType.BackColorInternal = System.Drawing.Color.Transparent
        Me.optRefDateType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        Me.optRefDateType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optRefDateType.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optRefDateType, "optRefDateType")
        Me.optRefDateType.Name = "optRefDateType"
        '
        'udteRefDate
        '
        resources.ApplyResources(Me.udteRefDate, "udteRefDate")
        Me.udteRefDate.MaskInput = "{date}"
        Me.udteRefDate.Name = "udteRefDate"
        Me.udteRefDate.Nullable = False
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Controls.Add(Me.udteRefDate)
        Me.UltraGroupBox4.Controls.Add(Me.optRefDateType)
        resources.ApplyResources(Me.UltraGroupBox4, "UltraGroupBox4")
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'errValid
        '
        Me.errValid.ContainerControl = Me
        resources.ApplyResources(Me.errValid, "errValid")
        '
        'errInvalid
        '
        Me.errInvalid.ContainerControl = Me
        resources.ApplyResources(Me.errInvalid, "errInvalid")
        '
        'dlgDateValidation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraGroupBox4)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDateValidation"
        Me.ShowInTaskbar = False
        CType(Me.cmbDateFormatters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.uceAllowEmptyField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceCheckDateBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneDaysBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceCheckDateAfter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneDaysAfter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRefDateType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteRefDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
