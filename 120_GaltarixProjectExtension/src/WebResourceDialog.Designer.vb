<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebResourceDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WebResourceDialog))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UriInputText = New System.Windows.Forms.TextBox()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.btnOk = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxUser = New System.Windows.Forms.TextBox()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.LabelUser = New System.Windows.Forms.Label()
        Me.PanelAuthentication = New System.Windows.Forms.Panel()
        Me.TextBoxPlainPassword = New System.Windows.Forms.TextBox()
        Me.LabelPassword = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pictureGreenTick = New System.Windows.Forms.PictureBox()
        Me.chkUseWindowsAuthentication = New System.Windows.Forms.CheckBox()
        Me.PanelAuthentication.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureGreenTick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UriInputText
        '
        resources.ApplyResources(Me.UriInputText, "UriInputText")
        Me.UriInputText.Name = "UriInputText"
        '
        'TestButton
        '
        resources.ApplyResources(Me.TestButton, "TestButton")
        Me.TestButton.Name = "TestButton"
        Me.TestButton.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = My.Resources.Help_16_256
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOk.Name = "btnOk"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextBoxUser
        '
        resources.ApplyResources(Me.TextBoxUser, "TextBoxUser")
        Me.TextBoxUser.Name = "TextBoxUser"
        '
        'TextBoxPassword
        '
        resources.ApplyResources(Me.TextBoxPassword, "TextBoxPassword")
        Me.TextBoxPassword.Name = "TextBoxPassword"
        '
        'LabelUser
        '
        resources.ApplyResources(Me.LabelUser, "LabelUser")
        Me.LabelUser.Name = "LabelUser"
        '
        'PanelAuthentication
        '
        Me.PanelAuthentication.Controls.Add(Me.TextBoxPlainPassword)
        Me.PanelAuthentication.Controls.Add(Me.LabelPassword)
        Me.PanelAuthentication.Controls.Add(Me.TextBoxPassword)
        Me.PanelAuthentication.Controls.Add(Me.TextBoxUser)
        Me.PanelAuthentication.Controls.Add(Me.LabelUser)
        resources.ApplyResources(Me.PanelAuthentication, "PanelAuthentication")
        Me.PanelAuthentication.Name = "PanelAuthentication"
        '
        'TextBoxPlainPassword
        '
        resources.ApplyResources(Me.TextBoxPlainPassword, "TextBoxPlainPassword")
        Me.TextBoxPlainPassword.Name = "TextBoxPlainPassword"
        '
        'LabelPassword
        '
        resources.ApplyResources(Me.LabelPassword, "LabelPassword")
        Me.LabelPassword.Name = "LabelPassword"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'pictureGreenTick
        '
        Me.pictureGreenTick.Image = My.Resources.TestSucceeded
        resources.ApplyResources(Me.pictureGreenTick, "pictureGreenTick")
        Me.pictureGreenTick.Name = "pictureGreenTick"
        Me.pictureGreenTick.TabStop = False
        '
        'chkUseWindowsAuthentication
        '
        resources.ApplyResources(Me.chkUseWindowsAuthentication, "chkUseWindowsAuthentication")
        Me.chkUseWindowsAuthentication.Checked = True
        Me.chkUseWindowsAuthentication.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseWindowsAuthentication.Name = "chkUseWindowsAuthentication"
        Me.chkUseWindowsAuthentication.UseVisualStyleBackColor = True
        '
        'WebResourceDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkUseWindowsAuthentication)
        Me.Controls.Add(Me.pictureGreenTick)
        Me.Controls.Add(Me.PanelAuthentication)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.TestButton)
        Me.Controls.Add(Me.UriInputText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WebResourceDialog"
        Me.ShowInTaskbar = False
        Me.PanelAuthentication.ResumeLayout(False)
        Me.PanelAuthentication.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureGreenTick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UriInputText As TextBox
    Friend WithEvents TestButton As Button
    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBoxUser As TextBox
    Friend WithEvents TextBoxPassword As TextBox
    Friend WithEvents LabelUser As Label
    Friend WithEvents PanelAuthentication As Panel
    Friend WithEvents LabelPassword As Label
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents pictureGreenTick As PictureBox
    Friend WithEvents TextBoxPlainPassword As TextBox
    Friend WithEvents chkUseWindowsAuthentication As CheckBox
End Class
