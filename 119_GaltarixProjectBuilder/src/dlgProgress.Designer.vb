<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgProgress
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgProgress))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.lblStateMsg = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblCount = New System.Windows.Forms.Label()
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        '
        'lblStateMsg
        '
        resources.ApplyResources(Me.lblStateMsg, "lblStateMsg")
        Me.lblStateMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblStateMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStateMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStateMsg.Name = "lblStateMsg"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'lblCount
        '
        resources.ApplyResources(Me.lblCount, "lblCount")
        Me.lblCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCount.Name = "lblCount"
        '
        'lblInformation
        '
        Me.lblInformation.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblInformation, "lblInformation")
        Me.lblInformation.Name = "lblInformation"
        '
        'dlgProgress
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInformation)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblStateMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgProgress"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

	End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region
    Public WithEvents lblStateMsg As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents Timer1 As Timer
    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Public WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblInformation As System.Windows.Forms.Label
End Class
