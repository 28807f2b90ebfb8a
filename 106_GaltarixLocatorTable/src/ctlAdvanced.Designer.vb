<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAdvanced
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents grpOrderNumbers As System.Windows.Forms.GroupBox
    Friend WithEvents optONLN0 As System.Windows.Forms.RadioButton
    Friend WithEvents optONLN1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbOrderNumberLoc As System.Windows.Forms.ComboBox
    Friend WithEvents lblThreshold As System.Windows.Forms.Label
    Friend WithEvents nudThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpSearchItems As System.Windows.Forms.GroupBox
    Friend WithEvents lstSearchItems As System.Windows.Forms.ListBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpOrderNumbers = New System.Windows.Forms.GroupBox()
        Me.optONLN0 = New System.Windows.Forms.RadioButton()
        Me.optONLN1 = New System.Windows.Forms.RadioButton()
        Me.cmbOrderNumberLoc = New System.Windows.Forms.ComboBox()
        Me.lblThreshold = New System.Windows.Forms.Label()
        Me.nudThreshold = New System.Windows.Forms.NumericUpDown()
        Me.grpSearchItems = New System.Windows.Forms.GroupBox()
        Me.lstSearchItems = New System.Windows.Forms.ListBox()
        Me.grpOrderNumbers.SuspendLayout()
        Me.grpSearchItems.SuspendLayout()
        CType(Me.nudThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.grpOrderNumbers.Location = New System.Drawing.Point(8, 8)
        Me.grpOrderNumbers.Size = New System.Drawing.Size(480, 110)
        Me.grpOrderNumbers.Text = ctlAdvanced_lng.COLHEADER_Locator
        Me.grpOrderNumbers.Name = "grpOrderNumbers"
        Me.optONLN0.Location = New System.Drawing.Point(12, 20)
        Me.optONLN0.Size = New System.Drawing.Size(300, 22)
        Me.optONLN0.Name = "optONLN0"
        Me.optONLN1.Location = New System.Drawing.Point(12, 46)
        Me.optONLN1.Size = New System.Drawing.Size(200, 22)
        Me.optONLN1.Name = "optONLN1"
        Me.cmbOrderNumberLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderNumberLoc.Location = New System.Drawing.Point(220, 46)
        Me.cmbOrderNumberLoc.Size = New System.Drawing.Size(200, 21)
        Me.cmbOrderNumberLoc.Name = "cmbOrderNumberLoc"
        Me.lblThreshold.Location = New System.Drawing.Point(30, 78)
        Me.lblThreshold.Size = New System.Drawing.Size(182, 20)
        Me.lblThreshold.Text = ctlAdvanced_lng.COLHEADER_Threshold
        Me.nudThreshold.Location = New System.Drawing.Point(220, 76)
        Me.nudThreshold.Size = New System.Drawing.Size(60, 20)
        Me.nudThreshold.Maximum = 100
        Me.nudThreshold.Name = "nudThreshold"
        Me.grpOrderNumbers.Controls.AddRange(New System.Windows.Forms.Control() {Me.optONLN0, Me.optONLN1, Me.cmbOrderNumberLoc, Me.lblThreshold, Me.nudThreshold})
        Me.grpSearchItems.Location = New System.Drawing.Point(8, 126)
        Me.grpSearchItems.Size = New System.Drawing.Size(480, 140)
        Me.grpSearchItems.Text = ctlAdvanced_lng.COLHEADER_Column
        Me.grpSearchItems.Name = "grpSearchItems"
        Me.lstSearchItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSearchItems.Name = "lstSearchItems"
        Me.grpSearchItems.Controls.Add(Me.lstSearchItems)
        Me.Controls.Add(Me.grpOrderNumbers)
        Me.Controls.Add(Me.grpSearchItems)
        Me.Name = "ctlAdvanced"
        Me.Size = New System.Drawing.Size(500, 280)
        Me.grpOrderNumbers.ResumeLayout(False)
        Me.grpSearchItems.ResumeLayout(False)
        CType(Me.nudThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
