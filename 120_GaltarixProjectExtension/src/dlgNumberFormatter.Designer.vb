<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgNumberFormatter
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgNumberFormatter))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.txtOutput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFormat = New Infragistics.Win.Misc.UltraButton()
        Me.txtInput = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAllowedDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtNotAllowedDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudMaxPrefixLen = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudMinNumberLen = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudMaxNumberLen = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAllowedDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotAllowedDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaxPrefixLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinNumberLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaxNumberLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnFormat.Appearance = Appearance1
        Me.btnFormat.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnFormat, "btnFormat")
        Me.btnFormat.Name = "btnFormat"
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtAllowedDelimiter
        '
        resources.ApplyResources(Me.txtAllowedDelimiter, "txtAllowedDelimiter")
        Me.txtAllowedDelimiter.Name = "txtAllowedDelimiter"
        '
        'txtNotAllowedDelimiter
        '
        resources.ApplyResources(Me.txtNotAllowedDelimiter, "txtNotAllowedDelimiter")
        Me.txtNotAllowedDelimiter.Name = "txtNotAllowedDelimiter"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'nudMaxPrefixLen
        '
        resources.ApplyResources(Me.nudMaxPrefixLen, "nudMaxPrefixLen")
        Me.nudMaxPrefixLen.MaskInput = "nnn"
        Me.nudMaxPrefixLen.MaxValue = 100
        Me.nudMaxPrefixLen.MinValue = 0
        Me.nudMaxPrefixLen.Name = "nudMaxPrefixLen"
        Me.nudMaxPrefixLen.NullText = "5"
        Me.nudMaxPrefixLen.PromptChar = " "c
        Me.nudMaxPrefixLen.SpinButtonDisplayStyle = CType(1, Infragistics.Win.ButtonDisplayStyle)
        Me.nudMaxPrefixLen.Value = 5
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'nudMinNumberLen
        '
        resources.ApplyResources(Me.nudMinNumberLen, "nudMinNumberLen")
        Me.nudMinNumberLen.MaskInput = "nnn"
        Me.nudMinNumberLen.MaxValue = 100
        Me.nudMinNumberLen.MinValue = 1
        Me.nudMinNumberLen.Name = "nudMinNumberLen"
        Me.nudMinNumberLen.NullText = "5"
        Me.nudMinNumberLen.PromptChar = " "c
        Me.nudMinNumberLen.SpinButtonDisplayStyle = CType(1, Infragistics.Win.ButtonDisplayStyle)
        Me.nudMinNumberLen.Value = 5
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'nudMaxNumberLen
        '
        resources.ApplyResources(Me.nudMaxNumberLen, "nudMaxNumberLen")
        Me.nudMaxNumberLen.MaskInput = "nnn"
        Me.nudMaxNumberLen.MaxValue = 100
        Me.nudMaxNumberLen.MinValue = 1
        Me.nudMaxNumberLen.Name = "nudMaxNumberLen"
        Me.nudMaxNumberLen.NullText = "5"
        Me.nudMaxNumberLen.PromptChar = " "c
        Me.nudMaxNumberLen.SpinButtonDisplayStyle = CType(1, Infragistics.Win.ButtonDisplayStyle)
        Me.nudMaxNumberLen.Value = 5
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'btnHelp
        '
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnHelp.Appearance = Appearance2
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgNumberFormatter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudMaxNumberLen)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nudMinNumberLen)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudMaxPrefixLen)
        Me.Controls.Add(Me.txtNotAllowedDelimiter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAllowedDelimiter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgNumberFormatter"
        Me.ShowInTaskbar = False
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtOutput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAllowedDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotAllowedDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxPrefixLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinNumberLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxNumberLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblErrMessage As Label
    Friend WithEvents txtOutput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As Label
    Friend WithEvents btnFormat As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInput As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As Label
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Label
    Friend WithEvents txtAllowedDelimiter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNotAllowedDelimiter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As Label
    Friend WithEvents nudMaxPrefixLen As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents nudMinNumberLen As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label7 As Label
    Friend WithEvents nudMaxNumberLen As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
End Class
