<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFieldGroup
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents iglUpDown As System.Windows.Forms.ImageList
    Friend WithEvents pnlUnderline As System.Windows.Forms.Panel
    Friend WithEvents chkGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlFieldGroup))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.iglUpDown = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlUnderline = New System.Windows.Forms.Panel()
        Me.chkGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.SuspendLayout()
        '
        'iglUpDown
        '
        Me.iglUpDown.ImageSize = New System.Drawing.Size(16, 16)
        Me.iglUpDown.ImageStream = CType(resources.GetObject("iglUpDown.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iglUpDown.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlUnderline
        '
        Me.pnlUnderline.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUnderline.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.pnlUnderline.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlUnderline.Location = New System.Drawing.Point(0, 28)
        Me.pnlUnderline.Name = "pnlUnderline"
        Me.pnlUnderline.Size = New System.Drawing.Size(372, 3)
        Me.pnlUnderline.TabIndex = 1
        '
        'chkGroup
        '
        Me.chkGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.chkGroup.Appearance = Appearance1
        Me.chkGroup.Checked = True
        Me.chkGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGroup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkGroup.Location = New System.Drawing.Point(4, 0)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(352, 28)
        Me.chkGroup.Style = Infragistics.Win.EditCheckStyle.Button
        Me.chkGroup.TabIndex = 0
        Me.chkGroup.Text = " Name of Group"
        '
        'ctlFieldGroup
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.pnlUnderline)
        Me.Controls.Add(Me.chkGroup)
        Me.Name = "ctlFieldGroup"
        Me.Size = New System.Drawing.Size(360, 156)
        Me.ResumeLayout(False)

    End Sub


End Class
