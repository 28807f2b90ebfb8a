<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFormatLocators
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDates As System.Windows.Forms.Label
    Friend WithEvents lblAmounts As System.Windows.Forms.Label
    Friend WithEvents cmbDateLoc As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAmountsLoc As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents epCountry As System.Windows.Forms.ErrorProvider
    Friend WithEvents epDateLoc As System.Windows.Forms.ErrorProvider
    Friend WithEvents epAmountLoc As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtAbbr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtResult As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnAddCuurency As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteCurrency As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkSortAmountsByPage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmbInvoiceNumberLoc As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents epOrderNumberLoc As System.Windows.Forms.ErrorProvider
    Friend WithEvents epInvoiceNumberLoc As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmbOrderNumberLoc As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TreeCurrencies_Panel As System.Windows.Forms.Panel
    Friend WithEvents TreeCurrencies As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents PanelFormatLocators As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelGeneralSettings As System.Windows.Forms.Panel
    Friend WithEvents PanelCurrencies As System.Windows.Forms.Panel
    Friend WithEvents PanelHighlighting As System.Windows.Forms.Panel
    Friend WithEvents lblHighlighting As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents colOrderNumber As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colOrderDate As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colInvoiceNumber As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colInvoiceDate As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colNetAmount As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colTotal As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents colTax As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents lblFormatLocators As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblGeneral As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCurrencies As Infragistics.Win.Misc.UltraLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFormatLocators))
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblDates = New System.Windows.Forms.Label
        Me.lblAmounts = New System.Windows.Forms.Label
        Me.cmbInvoiceNumberLoc = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbDateLoc = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbAmountsLoc = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbOrderNumberLoc = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.epCountry = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TreeCurrencies_Panel = New System.Windows.Forms.Panel
        Me.TreeCurrencies = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.btnDeleteCurrency = New Infragistics.Win.Misc.UltraButton
        Me.txtResult = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtAbbr = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnAddCuurency = New Infragistics.Win.Misc.UltraButton
        Me.chkSortAmountsByPage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.PanelFormatLocators = New System.Windows.Forms.Panel
        Me.chkDL = New System.Windows.Forms.CheckBox
        Me.chkONL = New System.Windows.Forms.CheckBox
        Me.chkINL = New System.Windows.Forms.CheckBox
        Me.chkAL = New System.Windows.Forms.CheckBox
        Me.lbl8 = New System.Windows.Forms.Label
        Me.lbl6 = New System.Windows.Forms.Label
        Me.lbl4 = New System.Windows.Forms.Label
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl7 = New System.Windows.Forms.Label
        Me.lbl5 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.lblInvoiceNumberConf = New System.Windows.Forms.Label
        Me.lblOrderNumberConf = New System.Windows.Forms.Label
        Me.lblDateConf = New System.Windows.Forms.Label
        Me.lblAmountConf = New System.Windows.Forms.Label
        Me.txtInvoiceNumberConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.trbInvoiceNumberConf = New Galtarix.Shared.TrackBar
        Me.txtOrderNumberConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.trbOrderNumberConf = New Galtarix.Shared.TrackBar
        Me.txtDateConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.trbDateConf = New Galtarix.Shared.TrackBar
        Me.txtAmountConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.trbAmountConf = New Galtarix.Shared.TrackBar
        Me.lblFormatLocators = New Infragistics.Win.Misc.UltraLabel
        Me.lblNumbers = New System.Windows.Forms.Label
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.PanelGeneralSettings = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.clbCountries = New System.Windows.Forms.CheckedListBox
        Me.btnCountrySettings = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnFormatters = New System.Windows.Forms.Button
        Me.cmbAmountFormatters = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbDateFormatters = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblGeneral = New Infragistics.Win.Misc.UltraLabel
        Me.PanelCurrencies = New System.Windows.Forms.Panel
        Me.lblCurrencies = New Infragistics.Win.Misc.UltraLabel
        Me.PanelHighlighting = New System.Windows.Forms.Panel
        Me.colTax = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.colTotal = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.colNetAmount = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.colInvoiceDate = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.colInvoiceNumber = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.colOrderDate = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.colOrderNumber = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.lblHighlighting = New Infragistics.Win.Misc.UltraLabel
        Me.epOrderNumberLoc = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epDateLoc = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epAmountLoc = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.epInvoiceNumberLoc = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epAmountConf = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epDateConf = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epOrderNumberConf = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epInvoiceNumberConf = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        Me.UltraExplorerBarContainerControl5.SuspendLayout()
        CType(Me.cmbInvoiceNumberLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDateLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAmountsLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOrderNumberLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeCurrencies_Panel.SuspendLayout()
        CType(Me.TreeCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAbbr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSortAmountsByPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFormatLocators.SuspendLayout()
        CType(Me.txtInvoiceNumberConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrderNumberConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmountConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.PanelGeneralSettings.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cmbAmountFormatters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDateFormatters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCurrencies.SuspendLayout()
        Me.PanelHighlighting.SuspendLayout()
        CType(Me.colTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colNetAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colInvoiceDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colInvoiceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colOrderDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colOrderNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epOrderNumberLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epDateLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epAmountLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epInvoiceNumberLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epAmountConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epDateConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epOrderNumberConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epInvoiceNumberConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel5)
        resources.ApplyResources(Me.UltraExplorerBarContainerControl4, "UltraExplorerBarContainerControl4")
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.White
        resources.ApplyResources(Me.UltraLabel5, "UltraLabel5")
        Me.UltraLabel5.Name = "UltraLabel5"
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        resources.ApplyResources(Me.UltraExplorerBarContainerControl1, "UltraExplorerBarContainerControl1")
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.White
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel2)
        resources.ApplyResources(Me.UltraExplorerBarContainerControl3, "UltraExplorerBarContainerControl3")
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.White
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.UltraLabel1)
        resources.ApplyResources(Me.UltraExplorerBarContainerControl5, "UltraExplorerBarContainerControl5")
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.White
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'lblDates
        '
        Me.lblDates.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblDates, "lblDates")
        Me.lblDates.ForeColor = System.Drawing.Color.Black
        Me.lblDates.Name = "lblDates"
        '
        'lblAmounts
        '
        Me.lblAmounts.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblAmounts, "lblAmounts")
        Me.lblAmounts.ForeColor = System.Drawing.Color.Black
        Me.lblAmounts.Name = "lblAmounts"
        '
        'cmbInvoiceNumberLoc
        '
        resources.ApplyResources(Me.cmbInvoiceNumberLoc, "cmbInvoiceNumberLoc")
        Me.cmbInvoiceNumberLoc.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbInvoiceNumberLoc.MaxLength = 0
        Me.cmbInvoiceNumberLoc.Name = "cmbInvoiceNumberLoc"
        '
        'cmbDateLoc
        '
        resources.ApplyResources(Me.cmbDateLoc, "cmbDateLoc")
        Me.cmbDateLoc.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbDateLoc.MaxLength = 0
        Me.cmbDateLoc.Name = "cmbDateLoc"
        '
        'cmbAmountsLoc
        '
        resources.ApplyResources(Me.cmbAmountsLoc, "cmbAmountsLoc")
        Me.cmbAmountsLoc.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbAmountsLoc.MaxLength = 0
        Me.cmbAmountsLoc.Name = "cmbAmountsLoc"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Name = "Label8"
        '
        'cmbOrderNumberLoc
        '
        resources.ApplyResources(Me.cmbOrderNumberLoc, "cmbOrderNumberLoc")
        Me.cmbOrderNumberLoc.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbOrderNumberLoc.MaxLength = 0
        Me.cmbOrderNumberLoc.Name = "cmbOrderNumberLoc"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'epCountry
        '
        Me.epCountry.ContainerControl = Me
        resources.ApplyResources(Me.epCountry, "epCountry")
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'TreeCurrencies_Panel
        '
        resources.ApplyResources(Me.TreeCurrencies_Panel, "TreeCurrencies_Panel")
        Me.TreeCurrencies_Panel.Controls.Add(Me.TreeCurrencies)
        Me.TreeCurrencies_Panel.Name = "TreeCurrencies_Panel"
        '
        'TreeCurrencies
        '
        resources.ApplyResources(Me.TreeCurrencies, "TreeCurrencies")
        Me.TreeCurrencies.Name = "TreeCurrencies"
        Me.TreeCurrencies.OcxState = CType(resources.GetObject("TreeCurrencies.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnDeleteCurrency
        '
        resources.ApplyResources(Me.btnDeleteCurrency, "btnDeleteCurrency")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.btnDeleteCurrency.Appearance = Appearance6
        Me.btnDeleteCurrency.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnDeleteCurrency.Name = "btnDeleteCurrency"
        '
        'txtResult
        '
        resources.ApplyResources(Me.txtResult, "txtResult")
        Me.txtResult.Name = "txtResult"
        '
        'txtAbbr
        '
        resources.ApplyResources(Me.txtAbbr, "txtAbbr")
        Me.txtAbbr.Name = "txtAbbr"
        '
        'btnAddCuurency
        '
        resources.ApplyResources(Me.btnAddCuurency, "btnAddCuurency")
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        Me.btnAddCuurency.Appearance = Appearance7
        Me.btnAddCuurency.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnAddCuurency.Name = "btnAddCuurency"
        '
        'chkSortAmountsByPage
        '
        Me.chkSortAmountsByPage.BackColor = System.Drawing.Color.White
        Me.chkSortAmountsByPage.BackColorInternal = System.Drawing.Color.White
        resources.ApplyResources(Me.chkSortAmountsByPage, "chkSortAmountsByPage")
        Me.chkSortAmountsByPage.Name = "chkSortAmountsByPage"
        '
        'PanelFormatLocators
        '
        resources.ApplyResources(Me.PanelFormatLocators, "PanelFormatLocators")
        Me.PanelFormatLocators.BackColor = System.Drawing.Color.White
        Me.PanelFormatLocators.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFormatLocators.Controls.Add(Me.chkDL)
        Me.PanelFormatLocators.Controls.Add(Me.chkONL)
        Me.PanelFormatLocators.Controls.Add(Me.chkINL)
        Me.PanelFormatLocators.Controls.Add(Me.chkAL)
        Me.PanelFormatLocators.Controls.Add(Me.lbl8)
        Me.PanelFormatLocators.Controls.Add(Me.lbl6)
        Me.PanelFormatLocators.Controls.Add(Me.lbl4)
        Me.PanelFormatLocators.Controls.Add(Me.lbl2)
        Me.PanelFormatLocators.Controls.Add(Me.lbl7)
        Me.PanelFormatLocators.Controls.Add(Me.lbl5)
        Me.PanelFormatLocators.Controls.Add(Me.lbl3)
        Me.PanelFormatLocators.Controls.Add(Me.lbl1)
        Me.PanelFormatLocators.Controls.Add(Me.lblInvoiceNumberConf)
        Me.PanelFormatLocators.Controls.Add(Me.lblOrderNumberConf)
        Me.PanelFormatLocators.Controls.Add(Me.lblDateConf)
        Me.PanelFormatLocators.Controls.Add(Me.lblAmountConf)
        Me.PanelFormatLocators.Controls.Add(Me.txtInvoiceNumberConf)
        Me.PanelFormatLocators.Controls.Add(Me.trbInvoiceNumberConf)
        Me.PanelFormatLocators.Controls.Add(Me.txtOrderNumberConf)
        Me.PanelFormatLocators.Controls.Add(Me.trbOrderNumberConf)
        Me.PanelFormatLocators.Controls.Add(Me.txtDateConf)
        Me.PanelFormatLocators.Controls.Add(Me.trbDateConf)
        Me.PanelFormatLocators.Controls.Add(Me.txtAmountConf)
        Me.PanelFormatLocators.Controls.Add(Me.trbAmountConf)
        Me.PanelFormatLocators.Controls.Add(Me.lblFormatLocators)
        Me.PanelFormatLocators.Controls.Add(Me.lblAmounts)
        Me.PanelFormatLocators.Controls.Add(Me.cmbInvoiceNumberLoc)
        Me.PanelFormatLocators.Controls.Add(Me.cmbDateLoc)
        Me.PanelFormatLocators.Controls.Add(Me.cmbAmountsLoc)
        Me.PanelFormatLocators.Controls.Add(Me.lblNumbers)
        Me.PanelFormatLocators.Controls.Add(Me.Label8)
        Me.PanelFormatLocators.Controls.Add(Me.cmbOrderNumberLoc)
        Me.PanelFormatLocators.Controls.Add(Me.lblDates)
        Me.PanelFormatLocators.ForeColor = System.Drawing.Color.White
        Me.PanelFormatLocators.Name = "PanelFormatLocators"
        '
        'chkDL
        '
        Me.chkDL.Checked = True
        Me.chkDL.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkDL, "chkDL")
        Me.chkDL.Name = "chkDL"
        Me.chkDL.UseVisualStyleBackColor = True
        '
        'chkONL
        '
        Me.chkONL.Checked = True
        Me.chkONL.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkONL, "chkONL")
        Me.chkONL.Name = "chkONL"
        Me.chkONL.UseVisualStyleBackColor = True
        '
        'chkINL
        '
        Me.chkINL.Checked = True
        Me.chkINL.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkINL, "chkINL")
        Me.chkINL.Name = "chkINL"
        Me.chkINL.UseVisualStyleBackColor = True
        '
        'chkAL
        '
        Me.chkAL.Checked = True
        Me.chkAL.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkAL, "chkAL")
        Me.chkAL.Name = "chkAL"
        Me.chkAL.UseVisualStyleBackColor = True
        '
        'lbl8
        '
        resources.ApplyResources(Me.lbl8, "lbl8")
        Me.lbl8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl8.Name = "lbl8"
        '
        'lbl6
        '
        resources.ApplyResources(Me.lbl6, "lbl6")
        Me.lbl6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl6.Name = "lbl6"
        '
        'lbl4
        '
        resources.ApplyResources(Me.lbl4, "lbl4")
        Me.lbl4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl4.Name = "lbl4"
        '
        'lbl2
        '
        resources.ApplyResources(Me.lbl2, "lbl2")
        Me.lbl2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2.Name = "lbl2"
        '
        'lbl7
        '
        resources.ApplyResources(Me.lbl7, "lbl7")
        Me.lbl7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl7.Name = "lbl7"
        '
        'lbl5
        '
        resources.ApplyResources(Me.lbl5, "lbl5")
        Me.lbl5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl5.Name = "lbl5"
        '
        'lbl3
        '
        resources.ApplyResources(Me.lbl3, "lbl3")
        Me.lbl3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl3.Name = "lbl3"
        '
        'lbl1
        '
        resources.ApplyResources(Me.lbl1, "lbl1")
        Me.lbl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl1.Name = "lbl1"
        '
        'lblInvoiceNumberConf
        '
        Me.lblInvoiceNumberConf.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblInvoiceNumberConf, "lblInvoiceNumberConf")
        Me.lblInvoiceNumberConf.ForeColor = System.Drawing.Color.Black
        Me.lblInvoiceNumberConf.Name = "lblInvoiceNumberConf"
        '
        'lblOrderNumberConf
        '
        Me.lblOrderNumberConf.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblOrderNumberConf, "lblOrderNumberConf")
        Me.lblOrderNumberConf.ForeColor = System.Drawing.Color.Black
        Me.lblOrderNumberConf.Name = "lblOrderNumberConf"
        '
        'lblDateConf
        '
        Me.lblDateConf.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblDateConf, "lblDateConf")
        Me.lblDateConf.ForeColor = System.Drawing.Color.Black
        Me.lblDateConf.Name = "lblDateConf"
        '
        'lblAmountConf
        '
        Me.lblAmountConf.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblAmountConf, "lblAmountConf")
        Me.lblAmountConf.ForeColor = System.Drawing.Color.Black
        Me.lblAmountConf.Name = "lblAmountConf"
        '
        'txtInvoiceNumberConf
        '
        resources.ApplyResources(Me.txtInvoiceNumberConf, "txtInvoiceNumberConf")
        Me.txtInvoiceNumberConf.Name = "txtInvoiceNumberConf"
        '
        'trbInvoiceNumberConf
        '
        resources.ApplyResources(Me.trbInvoiceNumberConf, "trbInvoiceNumberConf")
        Me.trbInvoiceNumberConf.BackColor = System.Drawing.Color.Transparent
        Me.trbInvoiceNumberConf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trbInvoiceNumberConf.LargeChange = 25
        Me.trbInvoiceNumberConf.Maximum = 100
        Me.trbInvoiceNumberConf.Minimum = -100
        Me.trbInvoiceNumberConf.Name = "trbInvoiceNumberConf"
        Me.trbInvoiceNumberConf.SmallChange = 5
        Me.trbInvoiceNumberConf.TickFrequency = 20
        Me.trbInvoiceNumberConf.Value = -100
        '
        'txtOrderNumberConf
        '
        resources.ApplyResources(Me.txtOrderNumberConf, "txtOrderNumberConf")
        Me.txtOrderNumberConf.Name = "txtOrderNumberConf"
        '
        'trbOrderNumberConf
        '
        resources.ApplyResources(Me.trbOrderNumberConf, "trbOrderNumberConf")
        Me.trbOrderNumberConf.BackColor = System.Drawing.Color.Transparent
        Me.trbOrderNumberConf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trbOrderNumberConf.LargeChange = 25
        Me.trbOrderNumberConf.Maximum = 100
        Me.trbOrderNumberConf.Minimum = -100
        Me.trbOrderNumberConf.Name = "trbOrderNumberConf"
        Me.trbOrderNumberConf.SmallChange = 5
        Me.trbOrderNumberConf.TickFrequency = 20
        Me.trbOrderNumberConf.Value = -100
        '
        'txtDateConf
        '
        resources.ApplyResources(Me.txtDateConf, "txtDateConf")
        Me.txtDateConf.Name = "txtDateConf"
        '
        'trbDateConf
        '
        resources.ApplyResources(Me.trbDateConf, "trbDateConf")
        Me.trbDateConf.BackColor = System.Drawing.Color.Transparent
        Me.trbDateConf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trbDateConf.LargeChange = 25
        Me.trbDateConf.Maximum = 100
        Me.trbDateConf.Minimum = -100
        Me.trbDateConf.Name = "trbDateConf"
        Me.trbDateConf.SmallChange = 5
        Me.trbDateConf.TickFrequency = 20
        Me.trbDateConf.Value = -100
        '
        'txtAmountConf
        '
        resources.ApplyResources(Me.txtAmountConf, "txtAmountConf")
        Me.txtAmountConf.Name = "txtAmountConf"
        '
        'trbAmountConf
        '
        resources.ApplyResources(Me.trbAmountConf, "trbAmountConf")
        Me.trbAmountConf.BackColor = System.Drawing.Color.Transparent
        Me.trbAmountConf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.trbAmountConf.LargeChange = 25
        Me.trbAmountConf.Maximum = 100
        Me.trbAmountConf.Minimum = -100
        Me.trbAmountConf.Name = "trbAmountConf"
        Me.trbAmountConf.SmallChange = 5
        Me.trbAmountConf.TickFrequency = 20
        Me.trbAmountConf.Value = -100
        '
        'lblFormatLocators
        '
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance21.BackColor2 = System.Drawing.Color.Navy
        Appearance21.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
        resources.ApplyResources(Appearance21, "Appearance21")
        Appearance21.ForceApplyResources = "FontData|"
        Me.lblFormatLocators.Appearance = Appearance21
        resources.ApplyResources(Me.lblFormatLocators, "lblFormatLocators")
        Me.lblFormatLocators.Name = "lblFormatLocators"
        '
        'lblNumbers
        '
        Me.lblNumbers.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblNumbers, "lblNumbers")
        Me.lblNumbers.ForeColor = System.Drawing.Color.Black
        Me.lblNumbers.Name = "lblNumbers"
        '
        'UltraExplorerBar1
        '
        resources.ApplyResources(Me.UltraExplorerBar1, "UltraExplorerBar1")
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl5)
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl4
        Appearance9.Image = 0
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup1.ItemSettings.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup1.ItemSettings.AppearancesSmall.ActiveAppearance = Appearance10
        UltraExplorerBarGroup1.ItemSettings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup1.Key = "General"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup1.Settings.AppearancesLarge.HeaderAppearance = Appearance11
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup1.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance12
        resources.ApplyResources(UltraExplorerBarGroup1, "UltraExplorerBarGroup1")
        UltraExplorerBarGroup1.ForceApplyResources = ""
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Key = "Format"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup2.Settings.AppearancesLarge.HeaderAppearance = Appearance13
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup2.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance14
        resources.ApplyResources(UltraExplorerBarGroup2, "UltraExplorerBarGroup2")
        UltraExplorerBarGroup2.ForceApplyResources = ""
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup3.Key = "Currencies"
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup3.Settings.AppearancesLarge.HeaderAppearance = Appearance17
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup3.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance18
        resources.ApplyResources(UltraExplorerBarGroup3, "UltraExplorerBarGroup3")
        UltraExplorerBarGroup3.ForceApplyResources = ""
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup4.Key = "Highlighting"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance19, "Appearance19")
        Appearance19.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup4.Settings.AppearancesLarge.HeaderAppearance = Appearance19
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        Appearance20.ForceApplyResources = "FontData|"
        UltraExplorerBarGroup4.Settings.AppearancesSmall.NavigationOverflowButtonAppearance = Appearance20
        resources.ApplyResources(UltraExplorerBarGroup4, "UltraExplorerBarGroup4")
        UltraExplorerBarGroup4.ForceApplyResources = ""
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.UltraExplorerBar1.GroupSettings.HotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraExplorerBar1.GroupSettings.NavigationAllowHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraExplorerBar1.GroupSettings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraExplorerBar1.GroupSettings.ShowInkButton = Infragistics.Win.ShowInkButton.Never
        Me.UltraExplorerBar1.GroupSettings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        Me.UltraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(24, 24)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.NavigationAllowGroupReorder = False
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Style = CType(3, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle)
        Me.UltraExplorerBar1.ViewStyle = CType(4, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle)
        '
        'PanelGeneralSettings
        '
        resources.ApplyResources(Me.PanelGeneralSettings, "PanelGeneralSettings")
        Me.PanelGeneralSettings.BackColor = System.Drawing.Color.White
        Me.PanelGeneralSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelGeneralSettings.Controls.Add(Me.Panel1)
        Me.PanelGeneralSettings.Controls.Add(Me.btnCountrySettings)
        Me.PanelGeneralSettings.Controls.Add(Me.Label12)
        Me.PanelGeneralSettings.Controls.Add(Me.Label11)
        Me.PanelGeneralSettings.Controls.Add(Me.Label9)
        Me.PanelGeneralSettings.Controls.Add(Me.btnFormatters)
        Me.PanelGeneralSettings.Controls.Add(Me.cmbAmountFormatters)
        Me.PanelGeneralSettings.Controls.Add(Me.UltraLabel7)
        Me.PanelGeneralSettings.Controls.Add(Me.cmbDateFormatters)
        Me.PanelGeneralSettings.Controls.Add(Me.UltraLabel6)
        Me.PanelGeneralSettings.Controls.Add(Me.chkSortAmountsByPage)
        Me.PanelGeneralSettings.Controls.Add(Me.lblGeneral)
        Me.PanelGeneralSettings.Name = "PanelGeneralSettings"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.clbCountries)
        Me.Panel1.Name = "Panel1"
        '
        'clbCountries
        '
        Me.clbCountries.CheckOnClick = True
        resources.ApplyResources(Me.clbCountries, "clbCountries")
        Me.clbCountries.FormattingEnabled = True
        Me.clbCountries.Name = "clbCountries"
        '
        'btnCountrySettings
        '
        resources.ApplyResources(Me.btnCountrySettings, "btnCountrySettings")
        Me.btnCountrySettings.Name = "btnCountrySettings"
        Me.btnCountrySettings.UseVisualStyleBackColor = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackColor = System.Drawing.Color.LightGray
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.LightGray
        Me.Label11.Name = "Label11"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackColor = System.Drawing.Color.LightGray
        Me.Label9.Name = "Label9"
        '
        'btnFormatters
        '
        resources.ApplyResources(Me.btnFormatters, "btnFormatters")
        Me.btnFormatters.Name = "btnFormatters"
        Me.btnFormatters.UseVisualStyleBackColor = True
        '
        'cmbAmountFormatters
        '
        Me.cmbAmountFormatters.DropDownListWidth = -1
        Me.cmbAmountFormatters.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbAmountFormatters, "cmbAmountFormatters")
        Me.cmbAmountFormatters.Name = "cmbAmountFormatters"
        '
        'UltraLabel7
        '
        resources.ApplyResources(Me.UltraLabel7, "UltraLabel7")
        Me.UltraLabel7.Name = "UltraLabel7"
        '
        'cmbDateFormatters
        '
        Me.cmbDateFormatters.DropDownListWidth = -1
        Me.cmbDateFormatters.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbDateFormatters, "cmbDateFormatters")
        Me.cmbDateFormatters.Name = "cmbDateFormatters"
        '
        'UltraLabel6
        '
        resources.ApplyResources(Me.UltraLabel6, "UltraLabel6")
        Me.UltraLabel6.Name = "UltraLabel6"
        '
        'lblGeneral
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.Navy
        Appearance1.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance1.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.lblGeneral.Appearance = Appearance1
        resources.ApplyResources(Me.lblGeneral, "lblGeneral")
        Me.lblGeneral.Name = "lblGeneral"
        '
        'PanelCurrencies
        '
        resources.ApplyResources(Me.PanelCurrencies, "PanelCurrencies")
        Me.PanelCurrencies.BackColor = System.Drawing.Color.White
        Me.PanelCurrencies.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCurrencies.Controls.Add(Me.lblCurrencies)
        Me.PanelCurrencies.Controls.Add(Me.Label6)
        Me.PanelCurrencies.Controls.Add(Me.Label5)
        Me.PanelCurrencies.Controls.Add(Me.TreeCurrencies_Panel)
        Me.PanelCurrencies.Controls.Add(Me.btnDeleteCurrency)
        Me.PanelCurrencies.Controls.Add(Me.txtResult)
        Me.PanelCurrencies.Controls.Add(Me.txtAbbr)
        Me.PanelCurrencies.Controls.Add(Me.btnAddCuurency)
        Me.PanelCurrencies.Name = "PanelCurrencies"
        '
        'lblCurrencies
        '
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.Navy
        Appearance5.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance5.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.lblCurrencies.Appearance = Appearance5
        resources.ApplyResources(Me.lblCurrencies, "lblCurrencies")
        Me.lblCurrencies.Name = "lblCurrencies"
        '
        'PanelHighlighting
        '
        resources.ApplyResources(Me.PanelHighlighting, "PanelHighlighting")
        Me.PanelHighlighting.BackColor = System.Drawing.Color.White
        Me.PanelHighlighting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHighlighting.Controls.Add(Me.colTax)
        Me.PanelHighlighting.Controls.Add(Me.colTotal)
        Me.PanelHighlighting.Controls.Add(Me.colNetAmount)
        Me.PanelHighlighting.Controls.Add(Me.colInvoiceDate)
        Me.PanelHighlighting.Controls.Add(Me.colInvoiceNumber)
        Me.PanelHighlighting.Controls.Add(Me.colOrderDate)
        Me.PanelHighlighting.Controls.Add(Me.colOrderNumber)
        Me.PanelHighlighting.Controls.Add(Me.lblHighlighting)
        Me.PanelHighlighting.Controls.Add(Me.Label19)
        Me.PanelHighlighting.Controls.Add(Me.Label4)
        Me.PanelHighlighting.Controls.Add(Me.Label1)
        Me.PanelHighlighting.Controls.Add(Me.Label2)
        Me.PanelHighlighting.Controls.Add(Me.Label13)
        Me.PanelHighlighting.Controls.Add(Me.Label22)
        Me.PanelHighlighting.Controls.Add(Me.Label16)
        Me.PanelHighlighting.Controls.Add(Me.Label10)
        Me.PanelHighlighting.Controls.Add(Me.Label7)
        Me.PanelHighlighting.Name = "PanelHighlighting"
        '
        'colTax
        '
        resources.ApplyResources(Me.colTax, "colTax")
        Me.colTax.Name = "colTax"
        '
        'colTotal
        '
        resources.ApplyResources(Me.colTotal, "colTotal")
        Me.colTotal.Name = "colTotal"
        '
        'colNetAmount
        '
        resources.ApplyResources(Me.colNetAmount, "colNetAmount")
        Me.colNetAmount.Name = "colNetAmount"
        '
        'colInvoiceDate
        '
        resources.ApplyResources(Me.colInvoiceDate, "colInvoiceDate")
        Me.colInvoiceDate.Name = "colInvoiceDate"
        '
        'colInvoiceNumber
        '
        resources.ApplyResources(Me.colInvoiceNumber, "colInvoiceNumber")
        Me.colInvoiceNumber.Name = "colInvoiceNumber"
        '
        'colOrderDate
        '
        resources.ApplyResources(Me.colOrderDate, "colOrderDate")
        Me.colOrderDate.Name = "colOrderDate"
        '
        'colOrderNumber
        '
        resources.ApplyResources(Me.colOrderNumber, "colOrderNumber")
        Me.colOrderNumber.Name = "colOrderNumber"
        '
        'lblHighlighting
        '
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.Navy
        Appearance8.BackGradientStyle = CType(2, Infragistics.Win.GradientStyle)
        Appearance8.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        Me.lblHighlighting.Appearance = Appearance8
        resources.ApplyResources(Me.lblHighlighting, "lblHighlighting")
        Me.lblHighlighting.Name = "lblHighlighting"
        '
        'epOrderNumberLoc
        '
        Me.epOrderNumberLoc.ContainerControl = Me
        resources.ApplyResources(Me.epOrderNumberLoc, "epOrderNumberLoc")
        '
        'epDateLoc
        '
        Me.epDateLoc.ContainerControl = Me
        resources.ApplyResources(Me.epDateLoc, "epDateLoc")
        '
        'epAmountLoc
        '
        Me.epAmountLoc.ContainerControl = Me
        resources.ApplyResources(Me.epAmountLoc, "epAmountLoc")
        '
        'epInvoiceNumberLoc
        '
        Me.epInvoiceNumberLoc.ContainerControl = Me
        resources.ApplyResources(Me.epInvoiceNumberLoc, "epInvoiceNumberLoc")
        '
        'epAmountConf
        '
        Me.epAmountConf.ContainerControl = Me
        '
        'epDateConf
        '
        Me.epDateConf.ContainerControl = Me
        '
        'epOrderNumberConf
        '
        Me.epOrderNumberConf.ContainerControl = Me
        '
        'epInvoiceNumberConf
        '
        Me.epInvoiceNumberConf.ContainerControl = Me
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 8000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = CType(3, Infragistics.Win.ToolTipDisplayStyle)
        Me.UltraToolTipManager1.InitialDelay = 700
        '
        'ctlFormatLocators
        '
        Me.Controls.Add(Me.PanelGeneralSettings)
        Me.Controls.Add(Me.PanelCurrencies)
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.PanelHighlighting)
        Me.Controls.Add(Me.PanelFormatLocators)
        Me.MinimumSize = New System.Drawing.Size(600, 367)
        Me.Name = "ctlFormatLocators"
        resources.ApplyResources(Me, "$this")
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl5.ResumeLayout(False)
        CType(Me.cmbInvoiceNumberLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDateLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAmountsLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOrderNumberLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epCountry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeCurrencies_Panel.ResumeLayout(False)
        CType(Me.TreeCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAbbr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSortAmountsByPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFormatLocators.ResumeLayout(False)
        Me.PanelFormatLocators.PerformLayout()
        CType(Me.txtInvoiceNumberConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrderNumberConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmountConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.PanelGeneralSettings.ResumeLayout(False)
        Me.PanelGeneralSettings.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.cmbAmountFormatters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDateFormatters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCurrencies.ResumeLayout(False)
        Me.PanelCurrencies.PerformLayout()
        Me.PanelHighlighting.ResumeLayout(False)
        Me.PanelHighlighting.PerformLayout()
        CType(Me.colTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colNetAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colInvoiceDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colInvoiceNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colOrderDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colOrderNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epOrderNumberLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epDateLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epAmountLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epInvoiceNumberLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epAmountConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epDateConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epOrderNumberConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epInvoiceNumberConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbDateFormatters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbAmountFormatters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents trbAmountConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtAmountConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents epAmountConf As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtDateConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents trbDateConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtOrderNumberConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents trbOrderNumberConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtInvoiceNumberConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents trbInvoiceNumberConf As Galtarix.Shared.TrackBar
    Friend WithEvents lblDateConf As System.Windows.Forms.Label
    Friend WithEvents lblAmountConf As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceNumberConf As System.Windows.Forms.Label
    Friend WithEvents lblOrderNumberConf As System.Windows.Forms.Label
    Friend WithEvents epDateConf As System.Windows.Forms.ErrorProvider
    Friend WithEvents epOrderNumberConf As System.Windows.Forms.ErrorProvider
    Friend WithEvents epInvoiceNumberConf As System.Windows.Forms.ErrorProvider
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents chkAL As System.Windows.Forms.CheckBox
    Friend WithEvents chkDL As System.Windows.Forms.CheckBox
    Friend WithEvents chkONL As System.Windows.Forms.CheckBox
    Friend WithEvents chkINL As System.Windows.Forms.CheckBox
    Friend WithEvents lblNumbers As System.Windows.Forms.Label
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnFormatters As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents clbCountries As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnCountrySettings As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
