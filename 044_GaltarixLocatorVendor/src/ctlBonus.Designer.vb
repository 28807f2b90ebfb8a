<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBonus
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
        Me.Groupbox = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbBonusVal = New Galtarix.Shared.TrackBar
        Me.numBonusVal = New System.Windows.Forms.NumericUpDown
        CType(Me.Groupbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Groupbox.SuspendLayout()
        CType(Me.numBonusVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Groupbox
        '
        Me.Groupbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Groupbox.Controls.Add(Me.tbBonusVal)
        Me.Groupbox.Controls.Add(Me.numBonusVal)
        Me.Groupbox.Location = New System.Drawing.Point(3, 3)
        Me.Groupbox.MinimumSize = New System.Drawing.Size(140, 69)
        Me.Groupbox.Name = "Groupbox"
        Me.Groupbox.Size = New System.Drawing.Size(174, 69)
        Me.Groupbox.TabIndex = 62
        Me.Groupbox.Text = "[NAME]"
        Me.Groupbox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbBonusVal
        '
        Me.tbBonusVal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBonusVal.BackColor = System.Drawing.Color.Transparent
        Me.tbBonusVal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tbBonusVal.LargeChange = 10
        Me.tbBonusVal.Location = New System.Drawing.Point(0, 24)
        Me.tbBonusVal.Maximum = 100
        Me.tbBonusVal.Name = "tbBonusVal"
        Me.tbBonusVal.Size = New System.Drawing.Size(116, 45)
        Me.tbBonusVal.TabIndex = 1
        Me.tbBonusVal.TickFrequency = 10
        '
        'numBonusVal
        '
        Me.numBonusVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numBonusVal.Location = New System.Drawing.Point(122, 28)
        Me.numBonusVal.MinimumSize = New System.Drawing.Size(42, 0)
        Me.numBonusVal.Name = "numBonusVal"
        Me.numBonusVal.Size = New System.Drawing.Size(42, 20)
        Me.numBonusVal.TabIndex = 2
        '
        'ctlBonus
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.Groupbox)
        Me.MinimumSize = New System.Drawing.Size(142, 70)
        Me.Name = "ctlBonus"
        Me.Size = New System.Drawing.Size(178, 73)
        CType(Me.Groupbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Groupbox.ResumeLayout(False)
        CType(Me.numBonusVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Groupbox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbBonusVal As Galtarix.Shared.TrackBar
    Friend WithEvents numBonusVal As System.Windows.Forms.NumericUpDown

End Class
