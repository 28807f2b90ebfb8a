<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgImportSKB
    Inherits System.Windows.Forms.Form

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgImportSKB))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblASLRoot = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.btnImport = New Infragistics.Win.Misc.UltraButton
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbTrainFld = New System.Windows.Forms.TextBox
        Me.lblDestTF = New System.Windows.Forms.Label
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.lblDirGen = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProjGen = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.pbImport = New System.Windows.Forms.ToolStripProgressBar
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.lblASLRoot)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblASLRoot
        '
        Me.lblASLRoot.BackColor = System.Drawing.Color.Transparent
        Me.lblASLRoot.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblASLRoot, "lblASLRoot")
        Me.lblASLRoot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblASLRoot.Name = "lblASLRoot"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Name = "btnCancel"
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Me.btnImport.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImport.Name = "btnImport"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.tbTrainFld)
        Me.UltraGroupBox2.Controls.Add(Me.lblDestTF)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbTrainFld
        '
        resources.ApplyResources(Me.tbTrainFld, "tbTrainFld")
        Me.tbTrainFld.Name = "tbTrainFld"
        '
        'lblDestTF
        '
        Me.lblDestTF.BackColor = System.Drawing.Color.Transparent
        Me.lblDestTF.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblDestTF, "lblDestTF")
        Me.lblDestTF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDestTF.Name = "lblDestTF"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblDirGen, Me.lblProjGen, Me.ToolStripStatusLabel1, Me.pbImport})
        resources.ApplyResources(Me.StatusStrip, "StatusStrip")
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.SizingGrip = False
        '
        'lblDirGen
        '
        Me.lblDirGen.Name = "lblDirGen"
        resources.ApplyResources(Me.lblDirGen, "lblDirGen")
        '
        'lblProjGen
        '
        Me.lblProjGen.Name = "lblProjGen"
        resources.ApplyResources(Me.lblProjGen, "lblProjGen")
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.Spring = True
        '
        'pbImport
        '
        Me.pbImport.Name = "pbImport"
        resources.ApplyResources(Me.pbImport, "pbImport")
        '
        'dlgImportSKB
        '
        Me.AcceptButton = Me.btnImport
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgImportSKB"
        Me.ShowInTaskbar = False
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents lblDestTF As System.Windows.Forms.Label
    Public WithEvents lblASLRoot As System.Windows.Forms.Label
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tbTrainFld As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents lblDirGen As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblProjGen As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pbImport As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
