<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValFieldLabel
    Inherits ValItem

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFieldname = New Infragistics.Win.Misc.UltraLabel()
        Me.SuspendLayout()
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.UltraLabel1.Enabled = False
        Me.UltraLabel1.Location = New System.Drawing.Point(1, 1)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(142, 31)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Label"
        '
        'lblFieldname
        '
        Me.lblFieldname.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblFieldname.Appearance = Appearance6
        Me.lblFieldname.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFieldname.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblFieldname.Enabled = False
        Me.lblFieldname.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!)
        Me.lblFieldname.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFieldname.Location = New System.Drawing.Point(78, 21)
        Me.lblFieldname.Name = "lblFieldname"
        Me.lblFieldname.Size = New System.Drawing.Size(66, 12)
        Me.lblFieldname.TabIndex = 7
        Me.lblFieldname.Text = "FieldName"
        '
        'ValFieldLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblFieldname)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Name = "ValFieldLabel"
        Me.Size = New System.Drawing.Size(144, 33)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFieldname As Infragistics.Win.Misc.UltraLabel

End Class
