<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDatabase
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.cmbDatabase = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.gridMapping = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.SuspendLayout()
        '
        'lblDatabase
        '
        Me.lblDatabase.Location = New System.Drawing.Point(8, 12)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(120, 20)
        Me.lblDatabase.Text = "Order database:"
        '
        'cmbDatabase
        '
        Me.cmbDatabase.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbDatabase.Location = New System.Drawing.Point(134, 10)
        Me.cmbDatabase.Name = "cmbDatabase"
        Me.cmbDatabase.Size = New System.Drawing.Size(240, 22)
        Me.cmbDatabase.TabIndex = 0
        '
        'gridMapping
        '
        Me.gridMapping.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gridMapping.Location = New System.Drawing.Point(8, 44)
        Me.gridMapping.Name = "gridMapping"
        Me.gridMapping.Size = New System.Drawing.Size(544, 300)
        Me.gridMapping.TabIndex = 1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ctlDatabase
        '
        Me.Controls.Add(Me.gridMapping)
        Me.Controls.Add(Me.cmbDatabase)
        Me.Controls.Add(Me.lblDatabase)
        Me.Name = "ctlDatabase"
        Me.Size = New System.Drawing.Size(560, 352)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents cmbDatabase As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents gridMapping As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
