<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCells
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents CellViewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents grpCell As System.Windows.Forms.GroupBox
    Friend WithEvents lblColumn As System.Windows.Forms.Label
    Friend WithEvents cmbColumn As System.Windows.Forms.ComboBox
    Friend WithEvents lblCellTextCaption As System.Windows.Forms.Label
    Friend WithEvents lblCellText As System.Windows.Forms.Label
    Friend WithEvents lblCellType As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CellViewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.grpCell = New System.Windows.Forms.GroupBox()
        Me.lblColumn = New System.Windows.Forms.Label()
        Me.cmbColumn = New System.Windows.Forms.ComboBox()
        Me.lblCellTextCaption = New System.Windows.Forms.Label()
        Me.lblCellText = New System.Windows.Forms.Label()
        Me.lblCellType = New System.Windows.Forms.Label()
        Me.grpCell.SuspendLayout()
        Me.SuspendLayout()
        Me.CellViewer.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.CellViewer.Location = New System.Drawing.Point(8, 8)
        Me.CellViewer.Size = New System.Drawing.Size(484, 140)
        Me.CellViewer.AllowInsert = True
        Me.CellViewer.AllowDeletion = True
        Me.CellViewer.AllowMove = True
        Me.CellViewer.AllowResize = True
        Me.CellViewer.Name = "CellViewer"
        Me.grpCell.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.grpCell.Location = New System.Drawing.Point(8, 156)
        Me.grpCell.Size = New System.Drawing.Size(484, 112)
        Me.grpCell.Text = ctlCells_lng.Cellsettings
        Me.grpCell.Name = "grpCell"
        Me.lblColumn.Location = New System.Drawing.Point(12, 24)
        Me.lblColumn.Size = New System.Drawing.Size(100, 20)
        Me.lblColumn.Text = ctlCells_lng.Column
        Me.cmbColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColumn.Location = New System.Drawing.Point(120, 21)
        Me.cmbColumn.Size = New System.Drawing.Size(220, 21)
        Me.cmbColumn.Name = "cmbColumn"
        Me.lblCellTextCaption.Location = New System.Drawing.Point(12, 54)
        Me.lblCellTextCaption.Size = New System.Drawing.Size(100, 20)
        Me.lblCellTextCaption.Text = ctlCells_lng.CellText
        Me.lblCellText.Location = New System.Drawing.Point(120, 54)
        Me.lblCellText.Size = New System.Drawing.Size(352, 20)
        Me.lblCellText.Name = "lblCellText"
        Me.lblCellType.Location = New System.Drawing.Point(120, 80)
        Me.lblCellType.Size = New System.Drawing.Size(352, 20)
        Me.lblCellType.Name = "lblCellType"
        Me.grpCell.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblColumn, Me.cmbColumn, Me.lblCellTextCaption, Me.lblCellText, Me.lblCellType})
        Me.Controls.Add(Me.CellViewer)
        Me.Controls.Add(Me.grpCell)
        Me.Name = "ctlCells"
        Me.Size = New System.Drawing.Size(500, 280)
        Me.grpCell.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
