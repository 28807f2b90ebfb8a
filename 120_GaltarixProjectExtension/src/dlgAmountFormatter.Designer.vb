<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAmountFormatter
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAmountFormatter))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.uceNoSymbolsAmounts = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uceDecimalSymbol = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.txtOutput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFormat = New Infragistics.Win.Misc.UltraButton()
        Me.txtInput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.chkRequireDecimalPoint = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkAllowEmptyField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAllowNegativeAmounts = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lbl3DPComment = New System.Windows.Forms.Label()
        Me.chkAllow3DigitalPlaces = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnDeleteCurrency = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddCurrency = New Infragistics.Win.Misc.UltraButton()
        Me.lbCurrencies = New System.Windows.Forms.ListBox()
        CType(Me.uceNoSymbolsAmounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceDecimalSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequireDecimalPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.chkAllowEmptyField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowNegativeAmounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllow3DigitalPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'uceNoSymbolsAmounts
        '
        Me.uceNoSymbolsAmounts.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceNoSymbolsAmounts, "uceNoSymbolsAmounts")
        Me.uceNoSymbolsAmounts.Name = "uceNoSymbolsAmounts"
        '
        'uceDecimalSymbol
        '
        Me.uceDecimalSymbol.DropDownListWidth = 200
        Me.uceDecimalSymbol.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.uceDecimalSymbol, "uceDecimalSymbol")
        Me.uceDecimalSymbol.Name = "uceDecimalSymbol"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblErrMessage)
        Me.GroupBox1.Controls.Add(Me.txtOutput)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnFormat)
        Me.GroupBox1.Controls.Add(Me.txtInput)
        Me.GroupBox1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'lblErrMessage
        '
        Me.lblErrMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblErrMessage, "lblErrMessage")
        Me.lblErrMessage.Name = "lblErrMessage"
        '
        'txtOutput
        '
        resources.ApplyResources(Me.txtOutput, "txtOutput")
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'btnFormat
        '
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Right
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnFormat.Appearance = Appearance1
        Me.btnFormat.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnFormat, "btnFormat")
        Me.btnFormat.Name = "btnFormat"
        '
        'txtInput
        '
        resources.ApplyResources(Me.txtInput, "txtInput")
        Me.txtInput.MaxLength = 32
        Me.txtInput.Name = "txtInput"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'chkRequireDecimalPoint
        '
        Me.chkRequireDecimalPoint.BackColor = System.Drawing.Color.Transparent
        Me.chkRequireDecimalPoint.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkRequireDecimalPoint, "chkRequireDecimalPoint")
        Me.chkRequireDecimalPoint.Name = "chkRequireDecimalPoint"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.uceNoSymbolsAmounts)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.uceDecimalSymbol)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.chkAllowEmptyField)
        Me.UltraGroupBox2.Controls.Add(Me.chkAllowNegativeAmounts)
        Me.UltraGroupBox2.Controls.Add(Me.lbl3DPComment)
        Me.UltraGroupBox2.Controls.Add(Me.chkAllow3DigitalPlaces)
        Me.UltraGroupBox2.Controls.Add(Me.chkRequireDecimalPoint)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'chkAllowEmptyField
        '
        Me.chkAllowEmptyField.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowEmptyField.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAllowEmptyField, "chkAllowEmptyField")
        Me.chkAllowEmptyField.Name = "chkAllowEmptyField"
        '
        'chkAllowNegativeAmounts
        '
        Me.chkAllowNegativeAmounts.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowNegativeAmounts.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAllowNegativeAmounts, "chkAllowNegativeAmounts")
        Me.chkAllowNegativeAmounts.Name = "chkAllowNegativeAmounts"
        '
        'lbl3DPComment
        '
        Me.lbl3DPComment.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl3DPComment, "lbl3DPComment")
        Me.lbl3DPComment.Name = "lbl3DPComment"
        '
        'chkAllow3DigitalPlaces
        '
        Me.chkAllow3DigitalPlaces.BackColor = System.Drawing.Color.Transparent
        Me.chkAllow3DigitalPlaces.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAllow3DigitalPlaces, "chkAllow3DigitalPlaces")
        Me.chkAllow3DigitalPlaces.Name = "chkAllow3DigitalPlaces"
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.btnDeleteCurrency)
        Me.UltraGroupBox3.Controls.Add(Me.btnAddCurrency)
        Me.UltraGroupBox3.Controls.Add(Me.lbCurrencies)
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'btnDeleteCurrency
        '
        resources.ApplyResources(Me.btnDeleteCurrency, "btnDeleteCurrency")
        Me.btnDeleteCurrency.Name = "btnDeleteCurrency"
        '
        'btnAddCurrency
        '
        resources.ApplyResources(Me.btnAddCurrency, "btnAddCurrency")
        Me.btnAddCurrency.Name = "btnAddCurrency"
        '
        'lbCurrencies
        '
        resources.ApplyResources(Me.lbCurrencies, "lbCurrencies")
        Me.lbCurrencies.Name = "lbCurrencies"
        '
        'dlgAmountFormatter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAmountFormatter"
        Me.ShowInTaskbar = False
        CType(Me.uceNoSymbolsAmounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceDecimalSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtOutput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequireDecimalPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.chkAllowEmptyField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowNegativeAmounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllow3DigitalPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uceNoSymbolsAmounts As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uceDecimalSymbol As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtInput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFormat As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtOutput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblErrMessage As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkRequireDecimalPoint As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbCurrencies As System.Windows.Forms.ListBox
    Friend WithEvents btnAddCurrency As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteCurrency As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkAllow3DigitalPlaces As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lbl3DPComment As System.Windows.Forms.Label
    Friend WithEvents chkAllowNegativeAmounts As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAllowEmptyField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
