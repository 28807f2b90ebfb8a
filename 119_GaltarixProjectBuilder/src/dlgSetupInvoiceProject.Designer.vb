<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSetupInvoiceProject
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSetupInvoiceProject))
		Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
		Me.picAmountFormatter = New System.Windows.Forms.PictureBox
		Me.picDateFormatter = New System.Windows.Forms.PictureBox
		Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
		Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
		Me.btnAmountFormatter = New Infragistics.Win.Misc.UltraButton
		Me.btnDateFormatter = New Infragistics.Win.Misc.UltraButton
		Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
		Me.picAmountFields = New System.Windows.Forms.PictureBox
		Me.picOrderNumber = New System.Windows.Forms.PictureBox
		Me.picOrderDate = New System.Windows.Forms.PictureBox
		Me.picVatNumber = New System.Windows.Forms.PictureBox
		Me.picCustomerNumber = New System.Windows.Forms.PictureBox
		Me.picInvoiceNumber = New System.Windows.Forms.PictureBox
		Me.picInvoiceDate = New System.Windows.Forms.PictureBox
		Me.btnOrderNumber = New Infragistics.Win.Misc.UltraButton
		Me.btnOrderDate = New Infragistics.Win.Misc.UltraButton
		Me.btnCustomerNumber = New Infragistics.Win.Misc.UltraButton
		Me.btnVATNumber = New Infragistics.Win.Misc.UltraButton
		Me.btnInvoiceNumber = New Infragistics.Win.Misc.UltraButton
		Me.btnAmountValidation = New Infragistics.Win.Misc.UltraButton
		Me.btnInvoiceDate = New Infragistics.Win.Misc.UltraButton
		Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
		Me.picImport = New System.Windows.Forms.PictureBox
		Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
		Me.btnKnowledgeBases = New Infragistics.Win.Misc.UltraButton
		Me.tabOptions = New Infragistics.Win.UltraWinTabControl.UltraTabControl
		Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
		Me.btnBack = New Infragistics.Win.Misc.UltraButton
		Me.btnNext = New Infragistics.Win.Misc.UltraButton
		Me.btnFinish = New Infragistics.Win.Misc.UltraButton
		Me.btnHelp = New Infragistics.Win.Misc.UltraButton
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.UltraTabPageControl1.SuspendLayout()
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox1.SuspendLayout()
		CType(Me.picAmountFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picDateFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraTabPageControl2.SuspendLayout()
		CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox2.SuspendLayout()
		CType(Me.picAmountFields, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picOrderNumber, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picOrderDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picVatNumber, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picCustomerNumber, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picInvoiceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picInvoiceDate, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraTabPageControl3.SuspendLayout()
		CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox3.SuspendLayout()
		CType(Me.picImport, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabOptions.SuspendLayout()
		Me.SuspendLayout()
		'
		'UltraTabPageControl1
		'
		Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
		resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
		Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
		'
		'UltraGroupBox1
		'
		Me.UltraGroupBox1.Controls.Add(Me.picAmountFormatter)
		Me.UltraGroupBox1.Controls.Add(Me.picDateFormatter)
		Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
		Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
		Me.UltraGroupBox1.Controls.Add(Me.btnAmountFormatter)
		Me.UltraGroupBox1.Controls.Add(Me.btnDateFormatter)
		resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
		Me.UltraGroupBox1.Name = "UltraGroupBox1"
		Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'picAmountFormatter
		'
		Me.picAmountFormatter.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picAmountFormatter, "picAmountFormatter")
		Me.picAmountFormatter.Name = "picAmountFormatter"
		Me.picAmountFormatter.TabStop = False
		'
		'picDateFormatter
		'
		Me.picDateFormatter.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picDateFormatter, "picDateFormatter")
		Me.picDateFormatter.Name = "picDateFormatter"
		Me.picDateFormatter.TabStop = False
		'
		'UltraLabel2
		'
		Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
		Me.UltraLabel2.Name = "UltraLabel2"
		'
		'UltraLabel1
		'
		Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
		Me.UltraLabel1.Name = "UltraLabel1"
		'
		'btnAmountFormatter
		'
		resources.ApplyResources(Me.btnAmountFormatter, "btnAmountFormatter")
		Me.btnAmountFormatter.Name = "btnAmountFormatter"
		'
		'btnDateFormatter
		'
		resources.ApplyResources(Me.btnDateFormatter, "btnDateFormatter")
		Me.btnDateFormatter.Name = "btnDateFormatter"
		'
		'UltraTabPageControl2
		'
		Me.UltraTabPageControl2.Controls.Add(Me.UltraGroupBox2)
		resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
		Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
		'
		'UltraGroupBox2
		'
		Me.UltraGroupBox2.Controls.Add(Me.picAmountFields)
		Me.UltraGroupBox2.Controls.Add(Me.picOrderNumber)
		Me.UltraGroupBox2.Controls.Add(Me.picOrderDate)
		Me.UltraGroupBox2.Controls.Add(Me.picVatNumber)
		Me.UltraGroupBox2.Controls.Add(Me.picCustomerNumber)
		Me.UltraGroupBox2.Controls.Add(Me.picInvoiceNumber)
		Me.UltraGroupBox2.Controls.Add(Me.picInvoiceDate)
		Me.UltraGroupBox2.Controls.Add(Me.btnOrderNumber)
		Me.UltraGroupBox2.Controls.Add(Me.btnOrderDate)
		Me.UltraGroupBox2.Controls.Add(Me.btnCustomerNumber)
		Me.UltraGroupBox2.Controls.Add(Me.btnVATNumber)
		Me.UltraGroupBox2.Controls.Add(Me.btnInvoiceNumber)
		Me.UltraGroupBox2.Controls.Add(Me.btnAmountValidation)
		Me.UltraGroupBox2.Controls.Add(Me.btnInvoiceDate)
		resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
		Me.UltraGroupBox2.Name = "UltraGroupBox2"
		Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'picAmountFields
		'
		Me.picAmountFields.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picAmountFields, "picAmountFields")
		Me.picAmountFields.Name = "picAmountFields"
		Me.picAmountFields.TabStop = False
		'
		'picOrderNumber
		'
		Me.picOrderNumber.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picOrderNumber, "picOrderNumber")
		Me.picOrderNumber.Name = "picOrderNumber"
		Me.picOrderNumber.TabStop = False
		'
		'picOrderDate
		'
		Me.picOrderDate.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picOrderDate, "picOrderDate")
		Me.picOrderDate.Name = "picOrderDate"
		Me.picOrderDate.TabStop = False
		'
		'picVatNumber
		'
		Me.picVatNumber.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picVatNumber, "picVatNumber")
		Me.picVatNumber.Name = "picVatNumber"
		Me.picVatNumber.TabStop = False
		'
		'picCustomerNumber
		'
		Me.picCustomerNumber.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picCustomerNumber, "picCustomerNumber")
		Me.picCustomerNumber.Name = "picCustomerNumber"
		Me.picCustomerNumber.TabStop = False
		'
		'picInvoiceNumber
		'
		Me.picInvoiceNumber.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picInvoiceNumber, "picInvoiceNumber")
		Me.picInvoiceNumber.Name = "picInvoiceNumber"
		Me.picInvoiceNumber.TabStop = False
		'
		'picInvoiceDate
		'
		Me.picInvoiceDate.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picInvoiceDate, "picInvoiceDate")
		Me.picInvoiceDate.Name = "picInvoiceDate"
		Me.picInvoiceDate.TabStop = False
		'
		'btnOrderNumber
		'
		resources.ApplyResources(Me.btnOrderNumber, "btnOrderNumber")
		Me.btnOrderNumber.Name = "btnOrderNumber"
		'
		'btnOrderDate
		'
		resources.ApplyResources(Me.btnOrderDate, "btnOrderDate")
		Me.btnOrderDate.Name = "btnOrderDate"
		'
		'btnCustomerNumber
		'
		resources.ApplyResources(Me.btnCustomerNumber, "btnCustomerNumber")
		Me.btnCustomerNumber.Name = "btnCustomerNumber"
		'
		'btnVATNumber
		'
		resources.ApplyResources(Me.btnVATNumber, "btnVATNumber")
		Me.btnVATNumber.Name = "btnVATNumber"
		'
		'btnInvoiceNumber
		'
		resources.ApplyResources(Me.btnInvoiceNumber, "btnInvoiceNumber")
		Me.btnInvoiceNumber.Name = "btnInvoiceNumber"
		'
		'btnAmountValidation
		'
		resources.ApplyResources(Me.btnAmountValidation, "btnAmountValidation")
		Me.btnAmountValidation.Name = "btnAmountValidation"
		'
		'btnInvoiceDate
		'
		resources.ApplyResources(Me.btnInvoiceDate, "btnInvoiceDate")
		Me.btnInvoiceDate.Name = "btnInvoiceDate"
		'
		'UltraTabPageControl3
		'
		Me.UltraTabPageControl3.Controls.Add(Me.UltraGroupBox3)
		resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
		Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
		'
		'UltraGroupBox3
		'
		Me.UltraGroupBox3.Controls.Add(Me.picImport)
		Me.UltraGroupBox3.Controls.Add(Me.UltraLabel6)
		Me.UltraGroupBox3.Controls.Add(Me.btnKnowledgeBases)
		resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
		Me.UltraGroupBox3.Name = "UltraGroupBox3"
		Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'picImport
		'
		Me.picImport.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picImport, "picImport")
		Me.picImport.Name = "picImport"
		Me.picImport.TabStop = False
		'
		'UltraLabel6
		'
		Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.UltraLabel6, "UltraLabel6")
		Me.UltraLabel6.Name = "UltraLabel6"
		'
		'btnKnowledgeBases
		'
		resources.ApplyResources(Me.btnKnowledgeBases, "btnKnowledgeBases")
		Me.btnKnowledgeBases.Name = "btnKnowledgeBases"
		'
		'tabOptions
		'
		resources.ApplyResources(Me.tabOptions, "tabOptions")
		Me.tabOptions.Controls.Add(Me.UltraTabSharedControlsPage1)
		Me.tabOptions.Controls.Add(Me.UltraTabPageControl1)
		Me.tabOptions.Controls.Add(Me.UltraTabPageControl2)
		Me.tabOptions.Controls.Add(Me.UltraTabPageControl3)
		Me.tabOptions.ImageList = Me.ImageList1
		Me.tabOptions.Name = "tabOptions"
		Me.tabOptions.SharedControlsPage = Me.UltraTabSharedControlsPage1
		Me.tabOptions.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
		Me.tabOptions.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
		Appearance1.Image = 0
		UltraTab1.Appearance = Appearance1
		UltraTab1.Key = "Formatting"
		UltraTab1.TabPage = Me.UltraTabPageControl1
		resources.ApplyResources(UltraTab1, "UltraTab1")
		UltraTab1.ForceApplyResources = ""
		Appearance2.Image = 1
		UltraTab2.Appearance = Appearance2
		UltraTab2.Key = "Validation"
		UltraTab2.TabPage = Me.UltraTabPageControl2
		resources.ApplyResources(UltraTab2, "UltraTab2")
		UltraTab2.ForceApplyResources = ""
		Appearance3.Image = 2
		UltraTab3.Appearance = Appearance3
		UltraTab3.Key = "Knowledge Base"
		UltraTab3.TabPage = Me.UltraTabPageControl3
		resources.ApplyResources(UltraTab3, "UltraTab3")
		UltraTab3.ForceApplyResources = ""
		Me.tabOptions.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
		Me.tabOptions.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
		'
		'UltraTabSharedControlsPage1
		'
		resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
		Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
		'
		'btnBack
		'
		resources.ApplyResources(Me.btnBack, "btnBack")
		Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
		Me.btnBack.Appearance = Appearance4
		Me.btnBack.BackColorInternal = System.Drawing.SystemColors.Control
		Me.btnBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnBack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnBack.Name = "btnBack"
		'
		'btnNext
		'
		resources.ApplyResources(Me.btnNext, "btnNext")
		Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
		Appearance5.ImageHAlign = Infragistics.Win.HAlign.Right
		Me.btnNext.Appearance = Appearance5
		Me.btnNext.BackColorInternal = System.Drawing.SystemColors.Control
		Me.btnNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnNext.Name = "btnNext"
		'
		'btnFinish
		'
		resources.ApplyResources(Me.btnFinish, "btnFinish")
		Me.btnFinish.BackColorInternal = System.Drawing.SystemColors.Control
		Me.btnFinish.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnFinish.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnFinish.Name = "btnFinish"
		'
		'btnHelp
		'
		resources.ApplyResources(Me.btnHelp, "btnHelp")
		Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
		Me.btnHelp.Appearance = Appearance6
		Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Name = "btnHelp"
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "")
		Me.ImageList1.Images.SetKeyName(1, "")
		Me.ImageList1.Images.SetKeyName(2, "")
		'
		'dlgSetupInvoiceProject
		'
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.btnBack)
		Me.Controls.Add(Me.btnNext)
		Me.Controls.Add(Me.btnFinish)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.tabOptions)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "dlgSetupInvoiceProject"
		Me.ShowInTaskbar = False
		Me.UltraTabPageControl1.ResumeLayout(False)
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox1.ResumeLayout(False)
		CType(Me.picAmountFormatter, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picDateFormatter, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraTabPageControl2.ResumeLayout(False)
		CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox2.ResumeLayout(False)
		CType(Me.picAmountFields, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picOrderNumber, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picOrderDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picVatNumber, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picCustomerNumber, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picInvoiceNumber, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picInvoiceDate, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraTabPageControl3.ResumeLayout(False)
		CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox3.ResumeLayout(False)
		CType(Me.picImport, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabOptions.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Public WithEvents btnBack As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnNext As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnFinish As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents btnDateFormatter As Infragistics.Win.Misc.UltraButton
	Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents btnAmountFormatter As Infragistics.Win.Misc.UltraButton
	Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents btnAmountValidation As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnInvoiceDate As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnInvoiceNumber As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnVATNumber As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnCustomerNumber As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnOrderNumber As Infragistics.Win.Misc.UltraButton
	Friend WithEvents btnOrderDate As Infragistics.Win.Misc.UltraButton
	Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents tabOptions As Infragistics.Win.UltraWinTabControl.UltraTabControl
	Friend WithEvents btnKnowledgeBases As Infragistics.Win.Misc.UltraButton
	Friend WithEvents picDateFormatter As System.Windows.Forms.PictureBox
	Friend WithEvents picAmountFormatter As System.Windows.Forms.PictureBox
	Friend WithEvents picInvoiceDate As System.Windows.Forms.PictureBox
	Friend WithEvents picInvoiceNumber As System.Windows.Forms.PictureBox
	Friend WithEvents picCustomerNumber As System.Windows.Forms.PictureBox
	Friend WithEvents picVatNumber As System.Windows.Forms.PictureBox
	Friend WithEvents picOrderDate As System.Windows.Forms.PictureBox
	Friend WithEvents picOrderNumber As System.Windows.Forms.PictureBox
	Friend WithEvents picAmountFields As System.Windows.Forms.PictureBox
	Friend WithEvents picImport As System.Windows.Forms.PictureBox
#End Region
End Class
