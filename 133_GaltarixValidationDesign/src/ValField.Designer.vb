<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValField
    Inherits ValItem

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValField))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblFieldname = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraCheckEditor1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTextEditor1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraComboEditor1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.UltraTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraComboEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFieldname
        '
        Me.lblFieldname.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblFieldname.Appearance = Appearance7
        Me.lblFieldname.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFieldname.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblFieldname.Enabled = False
        Me.lblFieldname.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!)
        Me.lblFieldname.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFieldname.Location = New System.Drawing.Point(39, 11)
        Me.lblFieldname.Name = "lblFieldname"
        Me.lblFieldname.Size = New System.Drawing.Size(66, 12)
        Me.lblFieldname.TabIndex = 6
        Me.lblFieldname.Text = "FieldName"
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Enabled = False
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraPictureBox1.Location = New System.Drawing.Point(1, 1)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.ScaleImage = Infragistics.Win.ScaleImage.Never
        Me.UltraPictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.UltraPictureBox1.TabIndex = 7
        '
        'UltraCheckEditor1
        '
        Me.UltraCheckEditor1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraCheckEditor1.BackColor = System.Drawing.Color.Transparent
        Me.UltraCheckEditor1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraCheckEditor1.Enabled = False
        Me.UltraCheckEditor1.Location = New System.Drawing.Point(24, 1)
        Me.UltraCheckEditor1.Name = "UltraCheckEditor1"
        Me.UltraCheckEditor1.Size = New System.Drawing.Size(16, 22)
        Me.UltraCheckEditor1.TabIndex = 8
        '
        'UltraTextEditor1
        '
        Me.UltraTextEditor1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Control
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraTextEditor1.Appearance = Appearance9
        Me.UltraTextEditor1.Enabled = False
        Me.UltraTextEditor1.Location = New System.Drawing.Point(24, 1)
        Me.UltraTextEditor1.Name = "UltraTextEditor1"
        Me.UltraTextEditor1.Size = New System.Drawing.Size(81, 21)
        Me.UltraTextEditor1.TabIndex = 5
        Me.UltraTextEditor1.Text = "74,89"
        '
        'UltraComboEditor1
        '
        Me.UltraComboEditor1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraComboEditor1.Enabled = False
        Me.UltraComboEditor1.Location = New System.Drawing.Point(24, 1)
        Me.UltraComboEditor1.Name = "UltraComboEditor1"
        Me.UltraComboEditor1.Size = New System.Drawing.Size(81, 21)
        Me.UltraComboEditor1.TabIndex = 9
        Me.UltraComboEditor1.Text = "74,89"
        '
        'ValField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblFieldname)
        Me.Controls.Add(Me.UltraTextEditor1)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.UltraCheckEditor1)
        Me.Controls.Add(Me.UltraComboEditor1)
        Me.Name = "ValField"
        Me.Size = New System.Drawing.Size(106, 24)
        CType(Me.UltraTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFieldname As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraCheckEditor1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTextEditor1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraComboEditor1 As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
