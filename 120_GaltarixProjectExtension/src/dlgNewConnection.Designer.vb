<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgNewConnection
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgNewConnection))
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblConnectionType = New System.Windows.Forms.Label()
        Me.cboConnType = New System.Windows.Forms.ComboBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtConnName = New System.Windows.Forms.TextBox()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.OK_Button = New Infragistics.Win.Misc.UltraButton()
        Me.Cancel_Button = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblConnectionType
        '
        resources.ApplyResources(Me.lblConnectionType, "lblConnectionType")
        Me.lblConnectionType.Name = "lblConnectionType"
        '
        'cboConnType
        '
        Me.cboConnType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConnType.FormattingEnabled = True
        Me.cboConnType.Items.AddRange(New Object() {resources.GetString("cboConnType.Items"), resources.GetString("cboConnType.Items1"), resources.GetString("cboConnType.Items2")})
        resources.ApplyResources(Me.cboConnType, "cboConnType")
        Me.cboConnType.Name = "cboConnType"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'txtConnName
        '
        resources.ApplyResources(Me.txtConnName, "txtConnName")
        Me.txtConnName.Name = "txtConnName"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance6
        Me.btnHelp.CausesValidation = False
        Me.btnHelp.Name = "btnHelp"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.CausesValidation = False
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'dlgNewConnection
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.txtConnName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.cboConnType)
        Me.Controls.Add(Me.lblConnectionType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgNewConnection"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblConnectionType As System.Windows.Forms.Label
    Friend WithEvents cboConnType As System.Windows.Forms.ComboBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtConnName As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OK_Button As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Cancel_Button As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
