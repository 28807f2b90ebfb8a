<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAnchorGeneral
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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAnchorGeneral))
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Me.grpGeneral = New Infragistics.Win.Misc.UltraGroupBox()
		Me.lblUnit2 = New System.Windows.Forms.Label()
		Me.lblRefPoint = New System.Windows.Forms.Label()
		Me.comboRefPoint = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
		Me.lblPage = New System.Windows.Forms.Label()
		Me.numWidth = New System.Windows.Forms.NumericUpDown()
		Me.cmbPage = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
		Me.numHeight = New System.Windows.Forms.NumericUpDown()
		Me.numTop = New System.Windows.Forms.NumericUpDown()
		Me.lblWidth = New System.Windows.Forms.Label()
		Me.tbAnchorName = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lblHeight = New System.Windows.Forms.Label()
		Me.numLeft = New System.Windows.Forms.NumericUpDown()
		Me.lblTop = New System.Windows.Forms.Label()
		Me.lblUnit1 = New System.Windows.Forms.Label()
		Me.lblUnit4 = New System.Windows.Forms.Label()
		Me.lblUnit3 = New System.Windows.Forms.Label()
		Me.lblLeft = New System.Windows.Forms.Label()
		Me.grpImageCleanup = New Infragistics.Win.Misc.UltraGroupBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.cmbCleanupProfiles = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
		Me.btnCleanupProfiles = New Infragistics.Win.Misc.UltraButton()
		Me.btnEditCleanupProfile = New Infragistics.Win.Misc.UltraButton()
		Me.btnCopyCleanupProfile = New Infragistics.Win.Misc.UltraButton()
		Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
		CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpGeneral.SuspendLayout()
		CType(Me.comboRefPoint, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numWidth, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmbPage, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numHeight, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numTop, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numLeft, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpImageCleanup, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpImageCleanup.SuspendLayout()
		CType(Me.cmbCleanupProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'grpGeneral
		'
		resources.ApplyResources(Me.grpGeneral, "grpGeneral")
		Me.grpGeneral.CausesValidation = false
		Me.grpGeneral.Controls.Add(Me.lblUnit2)
		Me.grpGeneral.Controls.Add(Me.lblRefPoint)
		Me.grpGeneral.Controls.Add(Me.comboRefPoint)
		Me.grpGeneral.Controls.Add(Me.lblPage)
		Me.grpGeneral.Controls.Add(Me.numWidth)
		Me.grpGeneral.Controls.Add(Me.cmbPage)
		Me.grpGeneral.Controls.Add(Me.numHeight)
		Me.grpGeneral.Controls.Add(Me.numTop)
		Me.grpGeneral.Controls.Add(Me.lblWidth)
		Me.grpGeneral.Controls.Add(Me.tbAnchorName)
		Me.grpGeneral.Controls.Add(Me.Label1)
		Me.grpGeneral.Controls.Add(Me.lblHeight)
		Me.grpGeneral.Controls.Add(Me.numLeft)
		Me.grpGeneral.Controls.Add(Me.lblTop)
		Me.grpGeneral.Controls.Add(Me.lblUnit1)
		Me.grpGeneral.Controls.Add(Me.lblUnit4)
		Me.grpGeneral.Controls.Add(Me.lblUnit3)
		Me.grpGeneral.Controls.Add(Me.lblLeft)
		Me.grpGeneral.Name = "grpGeneral"
		Me.grpGeneral.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'lblUnit2
		'
		resources.ApplyResources(Me.lblUnit2, "lblUnit2")
		Me.lblUnit2.BackColor = System.Drawing.Color.Transparent
		Me.lblUnit2.Name = "lblUnit2"
		'
		'lblRefPoint
		'
		Me.lblRefPoint.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblRefPoint, "lblRefPoint")
		Me.lblRefPoint.Name = "lblRefPoint"
		'
		'comboRefPoint
		'
		Me.comboRefPoint.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		resources.ApplyResources(Me.comboRefPoint, "comboRefPoint")
		Me.comboRefPoint.MaxLength = 0
		Me.comboRefPoint.Name = "comboRefPoint"
		Me.comboRefPoint.ShowOverflowIndicator = true
		'
		'lblPage
		'
		Me.lblPage.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblPage, "lblPage")
		Me.lblPage.Name = "lblPage"
		'
		'numWidth
		'
		Me.numWidth.DecimalPlaces = 2
		resources.ApplyResources(Me.numWidth, "numWidth")
		Me.numWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
		Me.numWidth.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
		Me.numWidth.Name = "numWidth"
		Me.numWidth.Value = New Decimal(New Integer() {2, 0, 0, 0})
		'
		'cmbPage
		'
		Me.cmbPage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		resources.ApplyResources(Me.cmbPage, "cmbPage")
		Me.cmbPage.MaxLength = 0
		Me.cmbPage.Name = "cmbPage"
		'
		'numHeight
		'
		Me.numHeight.DecimalPlaces = 2
		resources.ApplyResources(Me.numHeight, "numHeight")
		Me.numHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
		Me.numHeight.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
		Me.numHeight.Name = "numHeight"
		Me.numHeight.Value = New Decimal(New Integer() {2, 0, 0, 0})
		'
		'numTop
		'
		Me.numTop.DecimalPlaces = 2
		resources.ApplyResources(Me.numTop, "numTop")
		Me.numTop.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
		Me.numTop.Name = "numTop"
		Me.numTop.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'lblWidth
		'
		Me.lblWidth.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblWidth, "lblWidth")
		Me.lblWidth.Name = "lblWidth"
		'
		'tbAnchorName
		'
		resources.ApplyResources(Me.tbAnchorName, "tbAnchorName")
		Me.tbAnchorName.Name = "tbAnchorName"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'lblHeight
		'
		Me.lblHeight.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblHeight, "lblHeight")
		Me.lblHeight.Name = "lblHeight"
		'
		'numLeft
		'
		Me.numLeft.DecimalPlaces = 2
		resources.ApplyResources(Me.numLeft, "numLeft")
		Me.numLeft.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
		Me.numLeft.Name = "numLeft"
		Me.numLeft.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'lblTop
		'
		Me.lblTop.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblTop, "lblTop")
		Me.lblTop.Name = "lblTop"
		'
		'lblUnit1
		'
		Me.lblUnit1.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblUnit1, "lblUnit1")
		Me.lblUnit1.Name = "lblUnit1"
		'
		'lblUnit4
		'
		Me.lblUnit4.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblUnit4, "lblUnit4")
		Me.lblUnit4.Name = "lblUnit4"
		'
		'lblUnit3
		'
		Me.lblUnit3.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblUnit3, "lblUnit3")
		Me.lblUnit3.Name = "lblUnit3"
		'
		'lblLeft
		'
		Me.lblLeft.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.lblLeft, "lblLeft")
		Me.lblLeft.Name = "lblLeft"
		'
		'grpImageCleanup
		'
		resources.ApplyResources(Me.grpImageCleanup, "grpImageCleanup")
		Me.grpImageCleanup.Controls.Add(Me.Label2)
		Me.grpImageCleanup.Controls.Add(Me.cmbCleanupProfiles)
		Me.grpImageCleanup.Controls.Add(Me.btnCleanupProfiles)
		Me.grpImageCleanup.Controls.Add(Me.btnEditCleanupProfile)
		Me.grpImageCleanup.Controls.Add(Me.btnCopyCleanupProfile)
		Me.grpImageCleanup.Name = "grpImageCleanup"
		Me.grpImageCleanup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label2.Name = "Label2"
		'
		'cmbCleanupProfiles
		'
		Me.cmbCleanupProfiles.DropDownListWidth = -1
		Me.cmbCleanupProfiles.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
		resources.ApplyResources(Me.cmbCleanupProfiles, "cmbCleanupProfiles")
		Me.cmbCleanupProfiles.MaxLength = 0
		Me.cmbCleanupProfiles.Name = "cmbCleanupProfiles"
		Me.cmbCleanupProfiles.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
		'
		'btnCleanupProfiles
		'
		Me.btnCleanupProfiles.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnCleanupProfiles, "btnCleanupProfiles")
		Me.btnCleanupProfiles.Name = "btnCleanupProfiles"
		'
		'btnEditCleanupProfile
		'
		Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
		resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
		resources.ApplyResources(Appearance1, "Appearance1")
		Appearance1.ForceApplyResources = "FontData|"
		Me.btnEditCleanupProfile.Appearance = Appearance1
		Me.btnEditCleanupProfile.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnEditCleanupProfile, "btnEditCleanupProfile")
		Me.btnEditCleanupProfile.Name = "btnEditCleanupProfile"
		'
		'btnCopyCleanupProfile
		'
		Me.btnCopyCleanupProfile.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.btnCopyCleanupProfile, "btnCopyCleanupProfile")
		Me.btnCopyCleanupProfile.Name = "btnCopyCleanupProfile"
		'
		'ToolTipManager
		'
		Me.ToolTipManager.ContainingControl = Me
		Me.ToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
		'
		'ctlAnchorGeneral
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CausesValidation = false
		Me.Controls.Add(Me.grpGeneral)
		Me.Controls.Add(Me.grpImageCleanup)
		Me.Name = "ctlAnchorGeneral"
		CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpGeneral.ResumeLayout(false)
		Me.grpGeneral.PerformLayout
		CType(Me.comboRefPoint, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numWidth, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmbPage, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numHeight, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numTop, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numLeft, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpImageCleanup, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpImageCleanup.ResumeLayout(false)
		Me.grpImageCleanup.PerformLayout
		CType(Me.cmbCleanupProfiles, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(false)

	End Sub
	Friend WithEvents grpGeneral As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents tbAnchorName As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents grpImageCleanup As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents cmbCleanupProfiles As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents btnCleanupProfiles As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnEditCleanupProfile As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnCopyCleanupProfile As Infragistics.Win.Misc.UltraButton
	Friend WithEvents numTop As System.Windows.Forms.NumericUpDown
	Friend WithEvents numWidth As System.Windows.Forms.NumericUpDown
	Friend WithEvents numHeight As System.Windows.Forms.NumericUpDown
	Friend WithEvents numLeft As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblWidth As System.Windows.Forms.Label
	Friend WithEvents lblTop As System.Windows.Forms.Label
	Friend WithEvents lblLeft As System.Windows.Forms.Label
	Friend WithEvents lblPage As System.Windows.Forms.Label
	Friend WithEvents lblHeight As System.Windows.Forms.Label
	Friend WithEvents cmbPage As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents lblUnit1 As System.Windows.Forms.Label
	Friend WithEvents lblUnit3 As System.Windows.Forms.Label
	Friend WithEvents lblUnit4 As System.Windows.Forms.Label
	Friend WithEvents comboRefPoint As Infragistics.Win.UltraWinEditors.UltraComboEditor
	Friend WithEvents lblRefPoint As System.Windows.Forms.Label
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblUnit2 As System.Windows.Forms.Label
End Class
