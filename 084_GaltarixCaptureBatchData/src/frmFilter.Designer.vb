Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
		Dim clsKCBatchFilteringData1 As clsKCBatchFilteringData = New clsKCBatchFilteringData
		Me.btnCancel = New Infragistics.Win.Misc.UltraButton
		Me.btnHelp = New Infragistics.Win.Misc.UltraButton
		Me.btnClose = New System.Windows.Forms.Button
		Me.BatchFilter1 = New Galtarix.Capture.BatchData.BatchFilter
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.btnCancel.Location = New System.Drawing.Point(436, 370)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(83, 24)
		Me.btnCancel.TabIndex = 7
		Me.btnCancel.Text = "&Cancel"
		'
		'btnHelp
		'
		Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
		Me.btnHelp.Appearance = Appearance1
		Me.btnHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.btnHelp.Location = New System.Drawing.Point(525, 370)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.Size = New System.Drawing.Size(83, 24)
		Me.btnHelp.TabIndex = 8
		Me.btnHelp.Text = "&Help"
		'
		'btnClose
		'
		Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.btnClose.Location = New System.Drawing.Point(347, 370)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(83, 24)
		Me.btnClose.TabIndex = 6
		Me.btnClose.Text = "&OK"
		'
		'BatchFilter1
		'
		clsKCBatchFilteringData1.FilteringEnabled = False
		Me.BatchFilter1.FilterData = clsKCBatchFilteringData1
		Me.BatchFilter1.Location = New System.Drawing.Point(5, 4)
		Me.BatchFilter1.Name = "BatchFilter1"
		Me.BatchFilter1.Size = New System.Drawing.Size(603, 349)
		Me.BatchFilter1.TabIndex = 9
		'
		'frmFilter
		'
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(615, 406)
		Me.Controls.Add(Me.BatchFilter1)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.btnClose)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmFilter"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.Text = "Filter Batches"
		Me.ResumeLayout(False)

	End Sub
#End Region 
	Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents BatchFilter1 As BatchFilter
End Class
