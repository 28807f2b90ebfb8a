<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAdvanced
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAdvanced))
        Me.groupSingleField = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbSingleFieldDistance = New Galtarix.Shared.TrackBar
        Me.labelSingleFieldDistance = New System.Windows.Forms.Label
        Me.editSingleFieldThreshold = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.editSingleFieldDistance = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tbSingleFieldThreshold = New Galtarix.Shared.TrackBar
        Me.labelSingleFieldThreshold = New System.Windows.Forms.Label
        Me.groupRecord = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbRecordDistance = New Galtarix.Shared.TrackBar
        Me.labelRecordDistance = New System.Windows.Forms.Label
        Me.editRecordThreshold = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.editRecordDistance = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tbRecordThreshold = New Galtarix.Shared.TrackBar
        Me.labelRecordThreshold = New System.Windows.Forms.Label
        CType(Me.groupSingleField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupSingleField.SuspendLayout()
        CType(Me.editSingleFieldThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editSingleFieldDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupRecord.SuspendLayout()
        CType(Me.editRecordThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editRecordDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupSingleField
        '
        Me.groupSingleField.Controls.Add(Me.tbSingleFieldDistance)
        Me.groupSingleField.Controls.Add(Me.labelSingleFieldDistance)
        Me.groupSingleField.Controls.Add(Me.editSingleFieldThreshold)
        Me.groupSingleField.Controls.Add(Me.editSingleFieldDistance)
        Me.groupSingleField.Controls.Add(Me.tbSingleFieldThreshold)
        Me.groupSingleField.Controls.Add(Me.labelSingleFieldThreshold)
        resources.ApplyResources(Me.groupSingleField, "groupSingleField")
        Me.groupSingleField.Name = "groupSingleField"
        Me.groupSingleField.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbSingleFieldDistance
        '
        Me.tbSingleFieldDistance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbSingleFieldDistance, "tbSingleFieldDistance")
        Me.tbSingleFieldDistance.LargeChange = 10
        Me.tbSingleFieldDistance.Maximum = 100
        Me.tbSingleFieldDistance.Name = "tbSingleFieldDistance"
        Me.tbSingleFieldDistance.TickFrequency = 10
        '
        'labelSingleFieldDistance
        '
        Me.labelSingleFieldDistance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labelSingleFieldDistance, "labelSingleFieldDistance")
        Me.labelSingleFieldDistance.Name = "labelSingleFieldDistance"
        '
        'editSingleFieldThreshold
        '
        resources.ApplyResources(Me.editSingleFieldThreshold, "editSingleFieldThreshold")
        Me.editSingleFieldThreshold.Name = "editSingleFieldThreshold"
        '
        'editSingleFieldDistance
        '
        resources.ApplyResources(Me.editSingleFieldDistance, "editSingleFieldDistance")
        Me.editSingleFieldDistance.Name = "editSingleFieldDistance"
        '
        'tbSingleFieldThreshold
        '
        Me.tbSingleFieldThreshold.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbSingleFieldThreshold, "tbSingleFieldThreshold")
        Me.tbSingleFieldThreshold.LargeChange = 10
        Me.tbSingleFieldThreshold.Maximum = 100
        Me.tbSingleFieldThreshold.Name = "tbSingleFieldThreshold"
        Me.tbSingleFieldThreshold.TickFrequency = 10
        '
        'labelSingleFieldThreshold
        '
        Me.labelSingleFieldThreshold.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labelSingleFieldThreshold, "labelSingleFieldThreshold")
        Me.labelSingleFieldThreshold.Name = "labelSingleFieldThreshold"
        '
        'groupRecord
        '
        Me.groupRecord.Controls.Add(Me.tbRecordDistance)
        Me.groupRecord.Controls.Add(Me.labelRecordDistance)
        Me.groupRecord.Controls.Add(Me.editRecordThreshold)
        Me.groupRecord.Controls.Add(Me.editRecordDistance)
        Me.groupRecord.Controls.Add(Me.tbRecordThreshold)
        Me.groupRecord.Controls.Add(Me.labelRecordThreshold)
        resources.ApplyResources(Me.groupRecord, "groupRecord")
        Me.groupRecord.Name = "groupRecord"
        Me.groupRecord.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbRecordDistance
        '
        Me.tbRecordDistance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbRecordDistance, "tbRecordDistance")
        Me.tbRecordDistance.LargeChange = 10
        Me.tbRecordDistance.Maximum = 100
        Me.tbRecordDistance.Name = "tbRecordDistance"
        Me.tbRecordDistance.TickFrequency = 10
        '
        'labelRecordDistance
        '
        Me.labelRecordDistance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labelRecordDistance, "labelRecordDistance")
        Me.labelRecordDistance.Name = "labelRecordDistance"
        '
        'editRecordThreshold
        '
        resources.ApplyResources(Me.editRecordThreshold, "editRecordThreshold")
        Me.editRecordThreshold.Name = "editRecordThreshold"
        '
        'editRecordDistance
        '
        resources.ApplyResources(Me.editRecordDistance, "editRecordDistance")
        Me.editRecordDistance.Name = "editRecordDistance"
        '
        'tbRecordThreshold
        '
        Me.tbRecordThreshold.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbRecordThreshold, "tbRecordThreshold")
        Me.tbRecordThreshold.LargeChange = 10
        Me.tbRecordThreshold.Maximum = 100
        Me.tbRecordThreshold.Name = "tbRecordThreshold"
        Me.tbRecordThreshold.TickFrequency = 10
        '
        'labelRecordThreshold
        '
        Me.labelRecordThreshold.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labelRecordThreshold, "labelRecordThreshold")
        Me.labelRecordThreshold.Name = "labelRecordThreshold"
        '
        'ctlAdvanced
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.groupRecord)
        Me.Controls.Add(Me.groupSingleField)
        Me.Name = "ctlAdvanced"
        CType(Me.groupSingleField, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupSingleField.ResumeLayout(False)
        Me.groupSingleField.PerformLayout()
        CType(Me.editSingleFieldThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editSingleFieldDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupRecord.ResumeLayout(False)
        Me.groupRecord.PerformLayout()
        CType(Me.editRecordThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editRecordDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents groupSingleField As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbSingleFieldDistance As Galtarix.Shared.TrackBar
    Friend WithEvents labelSingleFieldDistance As System.Windows.Forms.Label
    Friend WithEvents editSingleFieldThreshold As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents editSingleFieldDistance As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tbSingleFieldThreshold As Galtarix.Shared.TrackBar
    Friend WithEvents labelSingleFieldThreshold As System.Windows.Forms.Label
    Friend WithEvents groupRecord As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbRecordDistance As Galtarix.Shared.TrackBar
    Friend WithEvents labelRecordDistance As System.Windows.Forms.Label
    Friend WithEvents editRecordThreshold As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents editRecordDistance As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tbRecordThreshold As Galtarix.Shared.TrackBar
    Friend WithEvents labelRecordThreshold As System.Windows.Forms.Label

End Class
