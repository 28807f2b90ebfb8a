<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSettings
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents grpMethod As System.Windows.Forms.GroupBox
    Friend WithEvents optManual As System.Windows.Forms.RadioButton
    Friend WithEvents optAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents optSemiAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents lblTableModel As System.Windows.Forms.Label
    Friend WithEvents cmbTableModel As System.Windows.Forms.ComboBox
    Friend WithEvents lblLimLoc As System.Windows.Forms.Label
    Friend WithEvents cmbLimLoc As System.Windows.Forms.ComboBox
    Friend WithEvents lblAmountsLoc As System.Windows.Forms.Label
    Friend WithEvents cmbAmountsLoc As System.Windows.Forms.ComboBox
    Friend WithEvents lblSteps As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpMethod = New System.Windows.Forms.GroupBox()
        Me.optManual = New System.Windows.Forms.RadioButton()
        Me.optAutomatic = New System.Windows.Forms.RadioButton()
        Me.optSemiAutomatic = New System.Windows.Forms.RadioButton()
        Me.lblTableModel = New System.Windows.Forms.Label()
        Me.cmbTableModel = New System.Windows.Forms.ComboBox()
        Me.lblLimLoc = New System.Windows.Forms.Label()
        Me.cmbLimLoc = New System.Windows.Forms.ComboBox()
        Me.lblAmountsLoc = New System.Windows.Forms.Label()
        Me.cmbAmountsLoc = New System.Windows.Forms.ComboBox()
        Me.lblSteps = New System.Windows.Forms.Label()
        Me.grpMethod.SuspendLayout()
        Me.SuspendLayout()
        Me.grpMethod.Location = New System.Drawing.Point(8, 8)
        Me.grpMethod.Size = New System.Drawing.Size(300, 100)
        Me.grpMethod.Text = "Method"
        Me.grpMethod.Name = "grpMethod"
        Me.optManual.Location = New System.Drawing.Point(12, 20)
        Me.optManual.Size = New System.Drawing.Size(280, 22)
        Me.optManual.Name = "optManual"
        Me.optAutomatic.Location = New System.Drawing.Point(12, 44)
        Me.optAutomatic.Size = New System.Drawing.Size(280, 22)
        Me.optAutomatic.Name = "optAutomatic"
        Me.optSemiAutomatic.Location = New System.Drawing.Point(12, 68)
        Me.optSemiAutomatic.Size = New System.Drawing.Size(280, 22)
        Me.optSemiAutomatic.Text = "Line item matching"
        Me.optSemiAutomatic.Name = "optSemiAutomatic"
        Me.grpMethod.Controls.AddRange(New System.Windows.Forms.Control() {Me.optManual, Me.optAutomatic, Me.optSemiAutomatic})
        Me.lblTableModel.Location = New System.Drawing.Point(8, 122)
        Me.lblTableModel.Size = New System.Drawing.Size(180, 20)
        Me.lblTableModel.Text = "Table model:"
        Me.cmbTableModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableModel.Location = New System.Drawing.Point(192, 119)
        Me.cmbTableModel.Size = New System.Drawing.Size(200, 21)
        Me.cmbTableModel.Name = "cmbTableModel"
        Me.lblLimLoc.Location = New System.Drawing.Point(8, 152)
        Me.lblLimLoc.Size = New System.Drawing.Size(180, 20)
        Me.lblLimLoc.Text = "Line item matching locator:"
        Me.cmbLimLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimLoc.Location = New System.Drawing.Point(192, 149)
        Me.cmbLimLoc.Size = New System.Drawing.Size(200, 21)
        Me.cmbLimLoc.Name = "cmbLimLoc"
        Me.lblAmountsLoc.Location = New System.Drawing.Point(8, 182)
        Me.lblAmountsLoc.Size = New System.Drawing.Size(180, 20)
        Me.lblAmountsLoc.Text = "Amounts locator:"
        Me.cmbAmountsLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAmountsLoc.Location = New System.Drawing.Point(192, 179)
        Me.cmbAmountsLoc.Size = New System.Drawing.Size(200, 21)
        Me.cmbAmountsLoc.Name = "cmbAmountsLoc"
        Me.lblSteps.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lblSteps.Location = New System.Drawing.Point(8, 214)
        Me.lblSteps.Size = New System.Drawing.Size(480, 60)
        Me.lblSteps.Name = "lblSteps"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpMethod, Me.lblTableModel, Me.cmbTableModel, Me.lblLimLoc, Me.cmbLimLoc, Me.lblAmountsLoc, Me.cmbAmountsLoc, Me.lblSteps})
        Me.Name = "ctlSettings"
        Me.Size = New System.Drawing.Size(500, 280)
        Me.grpMethod.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
