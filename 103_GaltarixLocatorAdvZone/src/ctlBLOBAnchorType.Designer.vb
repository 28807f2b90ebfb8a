<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBLOBAnchorType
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
        Me.components = New System.ComponentModel.Container
        Me.grpBLOBAnchorImage = New Infragistics.Win.Misc.UltraGroupBox
        Me.numThreshold = New System.Windows.Forms.NumericUpDown
        Me.lblThreshold = New System.Windows.Forms.Label
        Me.lblPercent = New System.Windows.Forms.Label
        Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.grpBLOBAnchorImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBLOBAnchorImage.SuspendLayout()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBLOBAnchorImage
        '
        Me.grpBLOBAnchorImage.Controls.Add(Me.numThreshold)
        Me.grpBLOBAnchorImage.Controls.Add(Me.lblThreshold)
        Me.grpBLOBAnchorImage.Controls.Add(Me.lblPercent)
        Me.grpBLOBAnchorImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBLOBAnchorImage.Location = New System.Drawing.Point(0, 0)
        Me.grpBLOBAnchorImage.Name = "grpBLOBAnchorImage"
        Me.grpBLOBAnchorImage.Size = New System.Drawing.Size(406, 204)
        Me.grpBLOBAnchorImage.TabIndex = 0
        Me.grpBLOBAnchorImage.Text = "BLOB Image"
        Me.grpBLOBAnchorImage.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'numThreshold
        '
        Me.numThreshold.Location = New System.Drawing.Point(103, 26)
        Me.numThreshold.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.numThreshold.Name = "numThreshold"
        Me.numThreshold.Size = New System.Drawing.Size(64, 20)
        Me.numThreshold.TabIndex = 18
        Me.numThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numThreshold.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'lblThreshold
        '
        Me.lblThreshold.BackColor = System.Drawing.Color.Transparent
        Me.lblThreshold.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblThreshold.Location = New System.Drawing.Point(5, 28)
        Me.lblThreshold.Name = "lblThreshold"
        Me.lblThreshold.Size = New System.Drawing.Size(92, 21)
        Me.lblThreshold.TabIndex = 19
        Me.lblThreshold.Text = "Tolerance"
        '
        'lblPercent
        '
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblPercent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPercent.Location = New System.Drawing.Point(173, 28)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(24, 18)
        Me.lblPercent.TabIndex = 20
        Me.lblPercent.Text = "%"
        '
        'ToolTipManager
        '
        Me.ToolTipManager.ContainingControl = Me
        Me.ToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2003
        '
        'ctlBLOBAnchorType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpBLOBAnchorImage)
        Me.Name = "ctlBLOBAnchorType"
        Me.Size = New System.Drawing.Size(406, 204)
        CType(Me.grpBLOBAnchorImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBLOBAnchorImage.ResumeLayout(False)
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpBLOBAnchorImage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents numThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblThreshold As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
