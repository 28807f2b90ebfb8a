<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSingleFieldScriptValidation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnScript As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblErrMessage As System.Windows.Forms.Label
    Friend WithEvents btnValidate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents errValid As System.Windows.Forms.ErrorProvider
    Friend WithEvents errInvalid As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnCopyToClipboard As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSelectAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtScriptCode As System.Windows.Forms.RichTextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSingleFieldScriptValidation))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnScript = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.btnValidate = New Infragistics.Win.Misc.UltraButton()
        Me.txtInput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.errValid = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnCopyToClipboard = New Infragistics.Win.Misc.UltraButton()
        Me.btnSelectAll = New Infragistics.Win.Misc.UltraButton()
        Me.txtScriptCode = New System.Windows.Forms.RichTextBox()
        Me.errInvalid = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.Name = "btnHelp"
        '
        'btnScript
        '
        resources.ApplyResources(Me.btnScript, "btnScript")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnScript.Appearance = Appearance2
        Me.btnScript.Name = "btnScript"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'lblErrMessage
        '
        Me.lblErrMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblErrMessage, "lblErrMessage")
        Me.lblErrMessage.Name = "lblErrMessage"
        '
        'btnValidate
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Right
        Me.btnValidate.Appearance = Appearance3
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
        'errValid
        '
        Me.errValid.ContainerControl = Me
        resources.ApplyResources(Me.errValid, "errValid")
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.lblErrMessage)
        Me.UltraGroupBox1.Controls.Add(Me.btnValidate)
        Me.UltraGroupBox1.Controls.Add(Me.txtInput)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.btnCopyToClipboard)
        Me.UltraGroupBox3.Controls.Add(Me.btnSelectAll)
        Me.UltraGroupBox3.Controls.Add(Me.txtScriptCode)
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'btnCopyToClipboard
        '
        Me.btnCopyToClipboard.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnCopyToClipboard, "btnCopyToClipboard")
        Me.btnCopyToClipboard.Name = "btnCopyToClipboard"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnSelectAll, "btnSelectAll")
        Me.btnSelectAll.Name = "btnSelectAll"
        '
        'txtScriptCode
        '
        resources.ApplyResources(Me.txtScriptCode, "txtScriptCode")
        Me.txtScriptCode.HideSelection = False
        Me.txtScriptCode.Name = "txtScriptCode"
        Me.txtScriptCode.ReadOnly = True
        '
        'errInvalid
        '
        Me.errInvalid.ContainerControl = Me
        resources.ApplyResources(Me.errInvalid, "errInvalid")
        '
        'dlgSingleFieldScriptValidation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnScript)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSingleFieldScriptValidation"
        Me.ShowInTaskbar = False
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
