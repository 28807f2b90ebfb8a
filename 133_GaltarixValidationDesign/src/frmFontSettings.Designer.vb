<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFontSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFontSettings))
        Appearance2 = New Infragistics.Win.Appearance()
        Me.lblSample = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSample = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkApplyLabel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnLabelFont = New Infragistics.Win.Misc.UltraButton()
        Me.btnResetLabel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkApplyField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnFieldFont = New Infragistics.Win.Misc.UltraButton()
        Me.btnResetField = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        CType(Me.txtSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSample
        '
        Me.lblSample.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Dotted
        resources.ApplyResources(Me.lblSample, "lblSample")
        Me.lblSample.Name = "lblSample"
        '
        'txtSample
        '
        resources.ApplyResources(Me.txtSample, "txtSample")
        Me.txtSample.Name = "txtSample"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.chkApplyLabel)
        Me.UltraGroupBox1.Controls.Add(Me.btnLabelFont)
        Me.UltraGroupBox1.Controls.Add(Me.btnResetLabel)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox1.Controls.Add(Me.lblSample)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkApplyLabel
        '
        Me.chkApplyLabel.BackColor = System.Drawing.Color.Transparent
        Me.chkApplyLabel.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkApplyLabel, "chkApplyLabel")
        Me.chkApplyLabel.Name = "chkApplyLabel"
        '
        'btnLabelFont
        '
        Me.btnLabelFont.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnLabelFont, "btnLabelFont")
        Me.btnLabelFont.Name = "btnLabelFont"
        '
        'btnResetLabel
        '
        Me.btnResetLabel.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnResetLabel, "btnResetLabel")
        Me.btnResetLabel.Name = "btnResetLabel"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.chkApplyField)
        Me.UltraGroupBox2.Controls.Add(Me.btnFieldFont)
        Me.UltraGroupBox2.Controls.Add(Me.btnResetField)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox2.Controls.Add(Me.txtSample)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkApplyField
        '
        Me.chkApplyField.BackColor = System.Drawing.Color.Transparent
        Me.chkApplyField.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkApplyField, "chkApplyField")
        Me.chkApplyField.Name = "chkApplyField"
        '
        'btnFieldFont
        '
        Me.btnFieldFont.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnFieldFont, "btnFieldFont")
        Me.btnFieldFont.Name = "btnFieldFont"
        '
        'btnResetField
        '
        Me.btnResetField.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnResetField, "btnResetField")
        Me.btnResetField.Name = "btnResetField"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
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
        'frmFontSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFontSettings"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.txtSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnLabelFont As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnResetLabel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnFieldFont As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnResetField As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblSample As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSample As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents chkApplyLabel As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkApplyField As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
End Class
