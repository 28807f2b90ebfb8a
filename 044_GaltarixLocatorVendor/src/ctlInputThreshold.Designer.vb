<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlInputThreshold
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.tbInputThreshold = New Galtarix.Shared.TrackBar
        Me.NumInputThreshold = New System.Windows.Forms.NumericUpDown
        CType(Me.NumInputThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbInputThreshold
        '
        Me.tbInputThreshold.BackColor = System.Drawing.Color.Transparent
        Me.tbInputThreshold.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tbInputThreshold.LargeChange = 10
        Me.tbInputThreshold.Location = New System.Drawing.Point(0, 0)
        Me.tbInputThreshold.Maximum = 100
        Me.tbInputThreshold.Name = "tbInputThreshold"
        Me.tbInputThreshold.Size = New System.Drawing.Size(118, 45)
        Me.tbInputThreshold.TabIndex = 1
        Me.tbInputThreshold.TickFrequency = 10
        '
        'NumInputThreshold
        '
        Me.NumInputThreshold.Location = New System.Drawing.Point(124, 3)
        Me.NumInputThreshold.Name = "NumInputThreshold"
        Me.NumInputThreshold.Size = New System.Drawing.Size(42, 20)
        Me.NumInputThreshold.TabIndex = 2
        '
        'ctlInputThreshold
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.tbInputThreshold)
        Me.Controls.Add(Me.NumInputThreshold)
        Me.MinimumSize = New System.Drawing.Size(169, 36)
        Me.Name = "ctlInputThreshold"
        Me.Size = New System.Drawing.Size(169, 36)
        CType(Me.NumInputThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbInputThreshold As Galtarix.Shared.TrackBar
    Friend WithEvents NumInputThreshold As System.Windows.Forms.NumericUpDown

End Class
