Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class dlgNotAgain
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents chkNotAgain As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
  Friend WithEvents txtMsg As System.Windows.Forms.TextBox
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgNotAgain))
    Me.btnOK = New System.Windows.Forms.Button()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.chkNotAgain = New System.Windows.Forms.CheckBox()
    Me.txtMsg = New System.Windows.Forms.TextBox()
    Me.SuspendLayout()
    '
    'btnOK
    '
    Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
    resources.ApplyResources(Me.btnOK, "btnOK")
    Me.btnOK.Name = "btnOK"
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    resources.ApplyResources(Me.btnCancel, "btnCancel")
    Me.btnCancel.Name = "btnCancel"
    '
    'chkNotAgain
    '
    resources.ApplyResources(Me.chkNotAgain, "chkNotAgain")
    Me.chkNotAgain.Name = "chkNotAgain"
    '
    'txtMsg
    '
    Me.txtMsg.BackColor = System.Drawing.SystemColors.Control
    Me.txtMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
    resources.ApplyResources(Me.txtMsg, "txtMsg")
    Me.txtMsg.Name = "txtMsg"
    '
    'dlgNotAgain
    '
    Me.AcceptButton = Me.btnOK
    resources.ApplyResources(Me, "$this")
    Me.CancelButton = Me.btnCancel
    Me.Controls.Add(Me.txtMsg)
    Me.Controls.Add(Me.chkNotAgain)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "dlgNotAgain"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
