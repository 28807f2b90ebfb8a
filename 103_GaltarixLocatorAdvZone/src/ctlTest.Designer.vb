<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTest
#Region "Windows Form Designer generated code "
	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents TreeAlternative As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
	Friend WithEvents TreeAlternative_Panel As System.Windows.Forms.Panel
	Friend WithEvents grbAlternatives As Infragistics.Win.Misc.UltraGroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlTest))
		Me.TreeAlternative = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
		Me.TreeAlternative_Panel = New System.Windows.Forms.Panel()
		Me.grbAlternatives = New Infragistics.Win.Misc.UltraGroupBox()
		CType(Me.TreeAlternative, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TreeAlternative_Panel.SuspendLayout()
		CType(Me.grbAlternatives, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grbAlternatives.SuspendLayout()
		Me.SuspendLayout()
		'
		'TreeAlternative
		'
		Me.TreeAlternative.AccessibleDescription = Nothing
		Me.TreeAlternative.AccessibleName = Nothing
		resources.ApplyResources(Me.TreeAlternative, "TreeAlternative")
		Me.TreeAlternative.Name = "TreeAlternative"
		Me.TreeAlternative.OcxState = CType(resources.GetObject("TreeAlternative.OcxState"), System.Windows.Forms.AxHost.State)
		'
		'TreeAlternative_Panel
		'
		Me.TreeAlternative_Panel.AccessibleDescription = Nothing
		Me.TreeAlternative_Panel.AccessibleName = Nothing
		resources.ApplyResources(Me.TreeAlternative_Panel, "TreeAlternative_Panel")
		Me.TreeAlternative_Panel.BackgroundImage = Nothing
		Me.TreeAlternative_Panel.Controls.Add(Me.TreeAlternative)
		Me.TreeAlternative_Panel.Font = Nothing
		Me.TreeAlternative_Panel.Name = "TreeAlternative_Panel"
		'
		'grbAlternatives
		'
		Me.grbAlternatives.AccessibleDescription = Nothing
		Me.grbAlternatives.AccessibleName = Nothing
		resources.ApplyResources(Me.grbAlternatives, "grbAlternatives")
		Me.grbAlternatives.BackgroundImage = Nothing
		Me.grbAlternatives.Controls.Add(Me.TreeAlternative_Panel)
		Me.grbAlternatives.Font = Nothing
		Me.grbAlternatives.Name = "grbAlternatives"
		Me.grbAlternatives.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'ctlTest
		'
		Me.AccessibleDescription = Nothing
		Me.AccessibleName = Nothing
		resources.ApplyResources(Me, "$this")
		Me.BackgroundImage = Nothing
		Me.Controls.Add(Me.grbAlternatives)
		Me.Font = Nothing
		Me.Name = "ctlTest"
		CType(Me.TreeAlternative, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TreeAlternative_Panel.ResumeLayout(False)
		CType(Me.grbAlternatives, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grbAlternatives.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
