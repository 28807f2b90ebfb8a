<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgInvoiceValidation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents FieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblErrMessage As System.Windows.Forms.Label
    Friend WithEvents btnValidate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnDeleteDiscountRate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddDiscountRate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtDicountRate As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents listDiscountRates As System.Windows.Forms.ListBox
    Friend WithEvents chkAllReducedTaxCalc As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmbRoundingMode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents errInvalid As System.Windows.Forms.ErrorProvider
    Friend WithEvents errValid As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox6 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblVATTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPrintedOnDoc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActualCalculation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpDiscountRates As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAllowFieldReconstruction As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFillEmptyFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAllowTotalOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblAdditionalAmounts As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAdditionalFieldsCaption As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpTaxValidation As Infragistics.Win.Misc.UltraGroupBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgInvoiceValidation))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraListViewItem1 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("tzuh", Nothing, Nothing)
        Dim UltraListViewItem2 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem("uizizui", Nothing, Nothing)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox6 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblAdditionalAmounts = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAdditionalFieldsCaption = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblVATTotal = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ulvCountries = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.btnValidate = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkAllowTotalOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFillEmptyFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAllowFieldReconstruction = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpTaxValidation = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActualCalculation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPrintedOnDoc = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpDiscountRates = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDeleteDiscountRate = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddDiscountRate = New Infragistics.Win.Misc.UltraButton()
        Me.txtDicountRate = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.listDiscountRates = New System.Windows.Forms.ListBox()
        Me.chkAllReducedTaxCalc = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbRoundingMode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.FieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.errInvalid = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.errValid = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epCountry = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox6.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.ulvCountries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.chkAllowTotalOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFillEmptyFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowFieldReconstruction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTaxValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTaxValidation.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grpDiscountRates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDiscountRates.SuspendLayout()
        CType(Me.txtDicountRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllReducedTaxCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.cmbRoundingMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox6)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox4)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'UltraGroupBox6
        '
        Me.UltraGroupBox6.Controls.Add(Me.lblAdditionalAmounts)
        Me.UltraGroupBox6.Controls.Add(Me.lblAdditionalFieldsCaption)
        Me.UltraGroupBox6.Controls.Add(Me.UltraLabel8)
        Me.UltraGroupBox6.Controls.Add(Me.lblVATTotal)
        resources.ApplyResources(Me.UltraGroupBox6, "UltraGroupBox6")
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblAdditionalAmounts
        '
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.lblAdditionalAmounts.Appearance = Appearance1
        Me.lblAdditionalAmounts.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAdditionalAmounts.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted4
        resources.ApplyResources(Me.lblAdditionalAmounts, "lblAdditionalAmounts")
        Me.lblAdditionalAmounts.Name = "lblAdditionalAmounts"
        '
        'lblAdditionalFieldsCaption
        '
        Me.lblAdditionalFieldsCaption.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAdditionalFieldsCaption, "lblAdditionalFieldsCaption")
        Me.lblAdditionalFieldsCaption.Name = "lblAdditionalFieldsCaption"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel8, "UltraLabel8")
        Me.UltraLabel8.Name = "UltraLabel8"
        '
        'lblVATTotal
        '
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.lblVATTotal.Appearance = Appearance2
        Me.lblVATTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblVATTotal.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted4
        resources.ApplyResources(Me.lblVATTotal, "lblVATTotal")
        Me.lblVATTotal.Name = "lblVATTotal"
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Controls.Add(Me.ulvCountries)
        resources.ApplyResources(Me.UltraGroupBox4, "UltraGroupBox4")
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ulvCountries
        '
        resources.ApplyResources(Me.ulvCountries, "ulvCountries")
        UltraListViewItem2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ulvCountries.Items.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewItem() {UltraListViewItem1, UltraListViewItem2})
        Me.ulvCountries.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.ItemSettings.TipStyle = Infragistics.Win.UltraWinListView.ItemTipStyle.DisplayDescriptionComplete
        Me.ulvCountries.MainColumn.AllowMoving = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.MainColumn.AllowSizing = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.MainColumn.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        Me.ulvCountries.MainColumn.DataType = GetType(String)
        Me.ulvCountries.Name = "ulvCountries"
        Me.ulvCountries.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.ulvCountries.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.ulvCountries.ViewSettingsList.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.ulvCountries.ViewSettingsList.MultiColumn = False
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox1.Controls.Add(Me.lblErrMessage)
        Me.UltraGroupBox1.Controls.Add(Me.btnValidate)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel2
        '
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.UltraLabel2.Appearance = Appearance3
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'lblErrMessage
        '
        Me.lblErrMessage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblErrMessage, "lblErrMessage")
        Me.lblErrMessage.Name = "lblErrMessage"
        '
        'btnValidate
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Right
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnValidate.Appearance = Appearance4
        Me.btnValidate.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnValidate, "btnValidate")
        Me.btnValidate.Name = "btnValidate"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.UltraGroupBox3)
        Me.UltraTabPageControl2.Controls.Add(Me.grpTaxValidation)
        Me.UltraTabPageControl2.Controls.Add(Me.Panel1)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraGroupBox5)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.chkAllowTotalOnly)
        Me.UltraGroupBox3.Controls.Add(Me.chkFillEmptyFields)
        Me.UltraGroupBox3.Controls.Add(Me.chkAllowFieldReconstruction)
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkAllowTotalOnly
        '
        Me.chkAllowTotalOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowTotalOnly.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAllowTotalOnly, "chkAllowTotalOnly")
        Me.chkAllowTotalOnly.Name = "chkAllowTotalOnly"
        '
        'chkFillEmptyFields
        '
        Me.chkFillEmptyFields.BackColor = System.Drawing.Color.Transparent
        Me.chkFillEmptyFields.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkFillEmptyFields, "chkFillEmptyFields")
        Me.chkFillEmptyFields.Name = "chkFillEmptyFields"
        '
        'chkAllowFieldReconstruction
        '
        Me.chkAllowFieldReconstruction.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowFieldReconstruction.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAllowFieldReconstruction, "chkAllowFieldReconstruction")
        Me.chkAllowFieldReconstruction.Name = "chkAllowFieldReconstruction"
        '
        'grpTaxValidation
        '
        Me.grpTaxValidation.Controls.Add(Me.UltraLabel7)
        Me.grpTaxValidation.Controls.Add(Me.UltraLabel6)
        Me.grpTaxValidation.Controls.Add(Me.UltraLabel5)
        Me.grpTaxValidation.Controls.Add(Me.lblActualCalculation)
        Me.grpTaxValidation.Controls.Add(Me.lblPrintedOnDoc)
        resources.ApplyResources(Me.grpTaxValidation, "grpTaxValidation")
        Me.grpTaxValidation.Name = "grpTaxValidation"
        Me.grpTaxValidation.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel7
        '
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel7, "UltraLabel7")
        Me.UltraLabel7.Name = "UltraLabel7"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel6, "UltraLabel6")
        Me.UltraLabel6.Name = "UltraLabel6"
        '
        'UltraLabel5
        '
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = ""
        Me.UltraLabel5.Appearance = Appearance7
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel5, "UltraLabel5")
        Me.UltraLabel5.Name = "UltraLabel5"
        '
        'lblActualCalculation
        '
        resources.ApplyResources(Appearance8, "Appearance8")
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForceApplyResources = "|FontData"
        Me.lblActualCalculation.Appearance = Appearance8
        Me.lblActualCalculation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActualCalculation.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted4
        resources.ApplyResources(Me.lblActualCalculation, "lblActualCalculation")
        Me.lblActualCalculation.Name = "lblActualCalculation"
        '
        'lblPrintedOnDoc
        '
        resources.ApplyResources(Appearance9, "Appearance9")
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        Appearance9.ForceApplyResources = "|FontData"
        Me.lblPrintedOnDoc.Appearance = Appearance9
        Me.lblPrintedOnDoc.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPrintedOnDoc.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted4
        resources.ApplyResources(Me.lblPrintedOnDoc, "lblPrintedOnDoc")
        Me.lblPrintedOnDoc.Name = "lblPrintedOnDoc"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpDiscountRates)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'grpDiscountRates
        '
        Me.grpDiscountRates.Controls.Add(Me.Label2)
        Me.grpDiscountRates.Controls.Add(Me.btnDeleteDiscountRate)
        Me.grpDiscountRates.Controls.Add(Me.btnAddDiscountRate)
        Me.grpDiscountRates.Controls.Add(Me.txtDicountRate)
        Me.grpDiscountRates.Controls.Add(Me.listDiscountRates)
        Me.grpDiscountRates.Controls.Add(Me.chkAllReducedTaxCalc)
        resources.ApplyResources(Me.grpDiscountRates, "grpDiscountRates")
        Me.grpDiscountRates.Name = "grpDiscountRates"
        Me.grpDiscountRates.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnDeleteDiscountRate
        '
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = ""
        Me.btnDeleteDiscountRate.Appearance = Appearance10
        Me.btnDeleteDiscountRate.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDeleteDiscountRate, "btnDeleteDiscountRate")
        Me.btnDeleteDiscountRate.Name = "btnDeleteDiscountRate"
        '
        'btnAddDiscountRate
        '
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = ""
        Me.btnAddDiscountRate.Appearance = Appearance11
        Me.btnAddDiscountRate.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAddDiscountRate, "btnAddDiscountRate")
        Me.btnAddDiscountRate.Name = "btnAddDiscountRate"
        '
        'txtDicountRate
        '
        resources.ApplyResources(Me.txtDicountRate, "txtDicountRate")
        Me.txtDicountRate.Name = "txtDicountRate"
        '
        'listDiscountRates
        '
        Me.listDiscountRates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.listDiscountRates, "listDiscountRates")
        Me.listDiscountRates.Name = "listDiscountRates"
        '
        'chkAllReducedTaxCalc
        '
        Me.chkAllReducedTaxCalc.BackColor = System.Drawing.Color.Transparent
        Me.chkAllReducedTaxCalc.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAllReducedTaxCalc, "chkAllReducedTaxCalc")
        Me.chkAllReducedTaxCalc.Name = "chkAllReducedTaxCalc"
        '
        'UltraGroupBox5
        '
        Me.UltraGroupBox5.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox5.Controls.Add(Me.cmbRoundingMode)
        resources.ApplyResources(Me.UltraGroupBox5, "UltraGroupBox5")
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel1
        '
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = ""
        Me.UltraLabel1.Appearance = Appearance12
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'cmbRoundingMode
        '
        Me.cmbRoundingMode.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbRoundingMode, "cmbRoundingMode")
        Me.cmbRoundingMode.Name = "cmbRoundingMode"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance13
        Me.btnHelp.Name = "btnHelp"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.FieldGrid)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'FieldGrid
        '
        resources.ApplyResources(Me.FieldGrid, "FieldGrid")
        Appearance14.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = ""
        Me.FieldGrid.DisplayLayout.Appearance = Appearance14
        Me.FieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.FieldGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.FieldGrid.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.FieldGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.FieldGrid.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[False]
        Me.FieldGrid.DisplayLayout.Override.AllowGroupMoving = Infragistics.Win.UltraWinGrid.AllowGroupMoving.NotAllowed
        Me.FieldGrid.DisplayLayout.Override.AllowGroupSwapping = Infragistics.Win.UltraWinGrid.AllowGroupSwapping.NotAllowed
        Appearance15.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = ""
        Me.FieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance16.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance16.FontData.Name = resources.GetString("resource.Name")
        Appearance16.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance16.ForeColor = System.Drawing.Color.White
        Appearance16.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = ""
        Me.FieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance16
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance17.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = ""
        Me.FieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance18.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = ""
        Me.FieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance18
        Me.FieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.FieldGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'errInvalid
        '
        Me.errInvalid.ContainerControl = Me
        resources.ApplyResources(Me.errInvalid, "errInvalid")
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        resources.ApplyResources(Me.UltraTabControl1, "UltraTabControl1")
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'errValid
        '
        Me.errValid.ContainerControl = Me
        resources.ApplyResources(Me.errValid, "errValid")
        '
        'epCountry
        '
        Me.epCountry.ContainerControl = Me
        '
        'dlgInvoiceValidation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgInvoiceValidation"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox6.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        CType(Me.ulvCountries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.chkAllowTotalOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFillEmptyFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowFieldReconstruction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTaxValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTaxValidation.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.grpDiscountRates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDiscountRates.ResumeLayout(False)
        Me.grpDiscountRates.PerformLayout()
        CType(Me.txtDicountRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllReducedTaxCalc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        Me.UltraGroupBox5.PerformLayout()
        CType(Me.cmbRoundingMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.FieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.errValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epCountry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents ulvCountries As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents epCountry As ErrorProvider
End Class
