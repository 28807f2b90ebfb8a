Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CredentialSettingsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CredentialSettingsDialog))
        Me.UsernameTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.UseCurrentUserCheckBox = New System.Windows.Forms.CheckBox()
        Me.CredentialsGroupBox = New System.Windows.Forms.GroupBox()
        Me.PlainPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.CredentialsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'UsernameTextBox
        '
        resources.ApplyResources(Me.UsernameTextBox, "UsernameTextBox")
        Me.UsernameTextBox.Name = "UsernameTextBox"
        '
        'PasswordTextBox
        '
        resources.ApplyResources(Me.PasswordTextBox, "PasswordTextBox")
        Me.PasswordTextBox.Name = "PasswordTextBox"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        resources.ApplyResources(Me.ButtonOk, "ButtonOk")
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'UseCurrentUserCheckBox
        '
        resources.ApplyResources(Me.UseCurrentUserCheckBox, "UseCurrentUserCheckBox")
        Me.UseCurrentUserCheckBox.Checked = True
        Me.UseCurrentUserCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UseCurrentUserCheckBox.Name = "UseCurrentUserCheckBox"
        Me.UseCurrentUserCheckBox.UseVisualStyleBackColor = True
        '
        'CredentialsGroupBox
        '
        Me.CredentialsGroupBox.Controls.Add(Me.PlainPasswordTextBox)
        Me.CredentialsGroupBox.Controls.Add(Me.PasswordTextBox)
        Me.CredentialsGroupBox.Controls.Add(Me.UsernameTextBox)
        Me.CredentialsGroupBox.Controls.Add(Me.Label1)
        Me.CredentialsGroupBox.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.CredentialsGroupBox, "CredentialsGroupBox")
        Me.CredentialsGroupBox.Name = "CredentialsGroupBox"
        Me.CredentialsGroupBox.TabStop = False
        '
        'PlainPasswordTextBox
        '
        resources.ApplyResources(Me.PlainPasswordTextBox, "PlainPasswordTextBox")
        Me.PlainPasswordTextBox.Name = "PlainPasswordTextBox"
        '
        'ButtonHelp
        '
        resources.ApplyResources(Me.ButtonHelp, "ButtonHelp")
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'CredentialSettingsDialog
        '
        Me.AcceptButton = Me.ButtonOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.CredentialsGroupBox)
        Me.Controls.Add(Me.UseCurrentUserCheckBox)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CredentialSettingsDialog"
        Me.ShowInTaskbar = False
        Me.CredentialsGroupBox.ResumeLayout(False)
        Me.CredentialsGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents UseCurrentUserCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CredentialsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PlainPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
End Class
End Namespace
