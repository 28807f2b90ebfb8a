Partial Class frmResult
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents MpsResults As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
	Friend WithEvents MpsResults_Panel As System.Windows.Forms.Panel
	Public WithEvents btnClose As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton

	'NOTE: The following procedure is required by the Windows Form Designer
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResult))
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MpsResults = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
		Me.MpsResults_Panel = New System.Windows.Forms.Panel
		Me.btnClose = New Infragistics.Win.Misc.UltraButton
		Me.btnHelp = New Infragistics.Win.Misc.UltraButton
		CType(Me.MpsResults, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MpsResults_Panel.SuspendLayout()
		Me.SuspendLayout()
		'
		'MpsResults
		'
		resources.ApplyResources(Me.MpsResults, "MpsResults")
		Me.MpsResults.Name = "MpsResults"
		Me.MpsResults.OcxState = CType(resources.GetObject("MpsResults.OcxState"), System.Windows.Forms.AxHost.State)
		'
		'MpsResults_Panel
		'
		resources.ApplyResources(Me.MpsResults_Panel, "MpsResults_Panel")
		Me.MpsResults_Panel.Controls.Add(Me.MpsResults)
		Me.MpsResults_Panel.Name = "MpsResults_Panel"
		'
		'btnClose
		'
		resources.ApplyResources(Me.btnClose, "btnClose")
		Me.btnClose.BackColorInternal = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Name = "btnClose"
		'
		'btnHelp
		'
		resources.ApplyResources(Me.btnHelp, "btnHelp")
		Appearance1.Image = resources.GetObject("Appearance1.Image")
		Me.btnHelp.Appearance = Appearance1
		Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Name = "btnHelp"
		'
		'frmResult
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.MpsResults_Panel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmResult"
		Me.ShowInTaskbar = False
		CType(Me.MpsResults, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MpsResults_Panel.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
