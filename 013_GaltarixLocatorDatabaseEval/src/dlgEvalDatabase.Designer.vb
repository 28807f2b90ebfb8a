<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgEvalDatabase
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
	Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
	Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents cmbDatabase As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents btnShowAddrSettings As Infragistics.Win.Misc.UltraButton
	Friend WithEvents CtlMappingGrid1 As Galtarix.Locator.DatabaseEval.ctlMappingGrid
	Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgEvalDatabase))
		Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
		Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
		Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
		Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.CtlMappingGrid1 = New Galtarix.Locator.DatabaseEval.ctlMappingGrid
		Me.cmbDatabase = New Infragistics.Win.UltraWinEditors.UltraComboEditor
		Me.Label1 = New System.Windows.Forms.Label
		Me.btnShowAddrSettings = New Infragistics.Win.Misc.UltraButton
		Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.ctlAdvanced = New Galtarix.Locator.DatabaseEval.ctlAdvanced
		Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.ctlTestResult = New Galtarix.Locator.DatabaseEval.ctlTestResult
		Me.ImageList1 = New System.Windows.Forms.ImageList
		Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
		Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
		Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
		Me.TestButtons1 = New Galtarix.Locator.TestButtons
		Me.UltraTabPageControl1.SuspendLayout()
		CType(Me.cmbDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraTabPageControl3.SuspendLayout()
		Me.UltraTabPageControl2.SuspendLayout()
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraTabControl1.SuspendLayout()
		Me.SuspendLayout()
		'
		'UltraTabPageControl1
		'
		Me.UltraTabPageControl1.Controls.Add(Me.CtlMappingGrid1)
		Me.UltraTabPageControl1.Controls.Add(Me.cmbDatabase)
		Me.UltraTabPageControl1.Controls.Add(Me.Label1)
		Me.UltraTabPageControl1.Controls.Add(Me.btnShowAddrSettings)
		resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
		Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
		'
		'CtlMappingGrid1
		'
		resources.ApplyResources(Me.CtlMappingGrid1, "CtlMappingGrid1")
		Me.CtlMappingGrid1.BackColor = System.Drawing.Color.Transparent
		Me.CtlMappingGrid1.Name = "CtlMappingGrid1"
		'
		'cmbDatabase
		'
		resources.ApplyResources(Me.cmbDatabase, "cmbDatabase")
		Me.cmbDatabase.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		Me.cmbDatabase.MaxLength = 0
		Me.cmbDatabase.Name = "cmbDatabase"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'btnShowAddrSettings
		'
		resources.ApplyResources(Me.btnShowAddrSettings, "btnShowAddrSettings")
		Me.btnShowAddrSettings.Name = "btnShowAddrSettings"
		'
		'UltraTabPageControl3
		'
		Me.UltraTabPageControl3.Controls.Add(Me.ctlAdvanced)
		resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
		Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
		'
		'ctlAdvanced
		'
		Me.ctlAdvanced.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.ctlAdvanced, "ctlAdvanced")
		Me.ctlAdvanced.Name = "ctlAdvanced"
		'
		'UltraTabPageControl2
		'
		Me.UltraTabPageControl2.Controls.Add(Me.ctlTestResult)
		resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
		Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
		'
		'ctlTestResult
		'
		Me.ctlTestResult.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.ctlTestResult, "ctlTestResult")
		Me.ctlTestResult.Name = "ctlTestResult"
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "")
		Me.ImageList1.Images.SetKeyName(1, "")
		Me.ImageList1.Images.SetKeyName(2, "")
		Me.ImageList1.Images.SetKeyName(3, "")
		'
		'ErrorProvider1
		'
		Me.ErrorProvider1.ContainerControl = Me
		resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
		'
		'UltraTabControl1
		'
		resources.ApplyResources(Me.UltraTabControl1, "UltraTabControl1")
		Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
		Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
		Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
		Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
		Me.UltraTabControl1.Name = "UltraTabControl1"
		Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
		Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
		Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
		UltraTab1.Key = "General"
		UltraTab1.TabPage = Me.UltraTabPageControl1
		resources.ApplyResources(UltraTab1, "UltraTab1")
		UltraTab1.ForceApplyResources = ""
		UltraTab2.Key = "Advanced"
		UltraTab2.TabPage = Me.UltraTabPageControl3
		resources.ApplyResources(UltraTab2, "UltraTab2")
		UltraTab2.ForceApplyResources = ""
		UltraTab3.Key = "Test Results"
		UltraTab3.TabPage = Me.UltraTabPageControl2
		resources.ApplyResources(UltraTab3, "UltraTab3")
		UltraTab3.ForceApplyResources = ""
		Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
		Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
		'
		'UltraTabSharedControlsPage1
		'
		resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
		Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
		'
		'TestButtons1
		'
		resources.ApplyResources(Me.TestButtons1, "TestButtons1")
		Me.TestButtons1.Name = "TestButtons1"
		Me.TestButtons1.Tag = "600"
		'
		'dlgEvalDatabase
		'
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.UltraTabControl1)
		Me.Controls.Add(Me.TestButtons1)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "dlgEvalDatabase"
		Me.ShowInTaskbar = False
		Me.UltraTabPageControl1.ResumeLayout(False)
		Me.UltraTabPageControl1.PerformLayout()
		CType(Me.cmbDatabase, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraTabPageControl3.ResumeLayout(False)
		Me.UltraTabPageControl2.ResumeLayout(False)
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraTabControl1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ctlTestResult As Galtarix.Locator.DatabaseEval.ctlTestResult
	Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ctlAdvanced As Galtarix.Locator.DatabaseEval.ctlAdvanced

End Class
