<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGeneral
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
      Me.components = New System.ComponentModel.Container
      Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGeneral))
      Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
      Me.gbxTableModel = New Infragistics.Win.Misc.UltraGroupBox
      Me.btnPercentageFormatterProperties = New Infragistics.Win.Misc.UltraButton
      Me.btnFormatters = New Infragistics.Win.Misc.UltraButton
      Me.lblPercentageFormatter = New Infragistics.Win.Misc.UltraLabel
      Me.cmbPercentageFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor
      Me.btnAmountFormatterProperties = New Infragistics.Win.Misc.UltraButton
      Me.btnTableModels = New Infragistics.Win.Misc.UltraButton
      Me.cmbTableModels = New Infragistics.Win.UltraWinEditors.UltraComboEditor
      Me.lblAmountFormatter = New Infragistics.Win.Misc.UltraLabel
      Me.lblTableModel = New Infragistics.Win.Misc.UltraLabel
      Me.cmbAmountFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor
      Me.gbxPONumberLocator = New Infragistics.Win.Misc.UltraGroupBox
      Me.nudMinConfVendorIDLocator = New System.Windows.Forms.NumericUpDown
      Me.lblMinConfVendorIDLocator = New System.Windows.Forms.Label
      Me.lblVendorID = New Infragistics.Win.Misc.UltraLabel
      Me.chkDoDiscovery = New System.Windows.Forms.CheckBox
      Me.cmbVendorIDLocator = New Infragistics.Win.UltraWinEditors.UltraComboEditor
      Me.nudMaxPo = New System.Windows.Forms.NumericUpDown
      Me.lblMaxPONumbers = New System.Windows.Forms.Label
      Me.btnFormatterProperties = New Infragistics.Win.Misc.UltraButton
      Me.btnFormatting = New Infragistics.Win.Misc.UltraButton
      Me.nudMinConf = New System.Windows.Forms.NumericUpDown
      Me.lblFormatter = New Infragistics.Win.Misc.UltraLabel
      Me.cmbFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor
      Me.lblPONumberLocator = New Infragistics.Win.Misc.UltraLabel
      Me.cmbPONumberLocator = New Infragistics.Win.UltraWinEditors.UltraComboEditor
      Me.lblMinConf = New System.Windows.Forms.Label
      Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
      Me.clbCountriesPanel = New System.Windows.Forms.Panel
      Me.clbCountries = New System.Windows.Forms.CheckedListBox
      Me.btnCountrySettings = New System.Windows.Forms.Button
      Me.gbxSupportedCountries = New Infragistics.Win.Misc.UltraGroupBox
      Me.lbOverPriceDifference = New Infragistics.Win.Misc.UltraLabel
      Me.nudOverPriceDifference = New System.Windows.Forms.NumericUpDown
      Me.lbUnderPriceDifference = New Infragistics.Win.Misc.UltraLabel
      Me.nudUnderPriceDifference = New System.Windows.Forms.NumericUpDown
      Me.gbxAmountSettings = New Infragistics.Win.Misc.UltraGroupBox
      Me.lbPercent2 = New Infragistics.Win.Misc.UltraLabel
      Me.lbPercent = New Infragistics.Win.Misc.UltraLabel
      Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
      CType(Me.gbxTableModel, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.gbxTableModel.SuspendLayout()
      CType(Me.cmbPercentageFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cmbTableModels, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cmbAmountFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.gbxPONumberLocator, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.gbxPONumberLocator.SuspendLayout()
      CType(Me.nudMinConfVendorIDLocator, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cmbVendorIDLocator, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.nudMaxPo, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.nudMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cmbFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cmbPONumberLocator, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.clbCountriesPanel.SuspendLayout()
      CType(Me.gbxSupportedCountries, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.gbxSupportedCountries.SuspendLayout()
      CType(Me.nudOverPriceDifference, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.nudUnderPriceDifference, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.gbxAmountSettings, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.gbxAmountSettings.SuspendLayout()
      Me.SuspendLayout()
      '
      'gbxTableModel
      '
      Me.gbxTableModel.Controls.Add(Me.btnPercentageFormatterProperties)
      Me.gbxTableModel.Controls.Add(Me.btnFormatters)
      Me.gbxTableModel.Controls.Add(Me.lblPercentageFormatter)
      Me.gbxTableModel.Controls.Add(Me.cmbPercentageFormatter)
      Me.gbxTableModel.Controls.Add(Me.btnAmountFormatterProperties)
      Me.gbxTableModel.Controls.Add(Me.btnTableModels)
      Me.gbxTableModel.Controls.Add(Me.cmbTableModels)
      Me.gbxTableModel.Controls.Add(Me.lblAmountFormatter)
      Me.gbxTableModel.Controls.Add(Me.lblTableModel)
      Me.gbxTableModel.Controls.Add(Me.cmbAmountFormatter)
      Me.ErrorProvider1.SetIconAlignment(Me.gbxTableModel, CType(resources.GetObject("gbxTableModel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.gbxTableModel, "gbxTableModel")
      Me.gbxTableModel.Name = "gbxTableModel"
      Me.gbxTableModel.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
      '
      'btnPercentageFormatterProperties
      '
      Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
      resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
      resources.ApplyResources(Appearance6, "Appearance6")
      Appearance6.ForceApplyResources = "FontData|"
      Me.btnPercentageFormatterProperties.Appearance = Appearance6
      Me.ErrorProvider1.SetIconAlignment(Me.btnPercentageFormatterProperties, CType(resources.GetObject("btnPercentageFormatterProperties.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.btnPercentageFormatterProperties, "btnPercentageFormatterProperties")
      Me.btnPercentageFormatterProperties.Name = "btnPercentageFormatterProperties"
      '
      'btnFormatters
      '
      Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
      resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
      resources.ApplyResources(Appearance5, "Appearance5")
      Appearance5.ForceApplyResources = "FontData|"
      Me.btnFormatters.Appearance = Appearance5
      Me.ErrorProvider1.SetIconAlignment(Me.btnFormatters, CType(resources.GetObject("btnFormatters.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.btnFormatters, "btnFormatters")
      Me.btnFormatters.Name = "btnFormatters"
      '
      'lblPercentageFormatter
      '
      Me.ErrorProvider1.SetIconAlignment(Me.lblPercentageFormatter, CType(resources.GetObject("lblPercentageFormatter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.lblPercentageFormatter, "lblPercentageFormatter")
      Me.lblPercentageFormatter.Name = "lblPercentageFormatter"
      '
      'cmbPercentageFormatter
      '
      Me.cmbPercentageFormatter.DropDownListWidth = -1
      Me.cmbPercentageFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
      Me.ErrorProvider1.SetIconAlignment(Me.cmbPercentageFormatter, CType(resources.GetObject("cmbPercentageFormatter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.cmbPercentageFormatter.LimitToList = True
      resources.ApplyResources(Me.cmbPercentageFormatter, "cmbPercentageFormatter")
      Me.cmbPercentageFormatter.Name = "cmbPercentageFormatter"
      Me.cmbPercentageFormatter.ShowOverflowIndicator = True
      '
      'btnAmountFormatterProperties
      '
      Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
      resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
      resources.ApplyResources(Appearance8, "Appearance8")
      Appearance8.ForceApplyResources = "FontData|"
      Me.btnAmountFormatterProperties.Appearance = Appearance8
      Me.ErrorProvider1.SetIconAlignment(Me.btnAmountFormatterProperties, CType(resources.GetObject("btnAmountFormatterProperties.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.btnAmountFormatterProperties, "btnAmountFormatterProperties")
      Me.btnAmountFormatterProperties.Name = "btnAmountFormatterProperties"
      '
      'btnTableModels
      '
      Appearance7.Image = My.Resources.Resources.Table
      resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
      resources.ApplyResources(Appearance7, "Appearance7")
      Appearance7.ForceApplyResources = "FontData|"
      Me.btnTableModels.Appearance = Appearance7
      Me.btnTableModels.BackColorInternal = System.Drawing.Color.Transparent
      Me.ErrorProvider1.SetIconAlignment(Me.btnTableModels, CType(resources.GetObject("btnTableModels.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.btnTableModels, "btnTableModels")
      Me.btnTableModels.Name = "btnTableModels"
      Me.btnTableModels.Tag = "0"
      '
      'cmbTableModels
      '
      Me.cmbTableModels.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
      Me.ErrorProvider1.SetIconAlignment(Me.cmbTableModels, CType(resources.GetObject("cmbTableModels.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.cmbTableModels, "cmbTableModels")
      Me.cmbTableModels.Name = "cmbTableModels"
      '
      'lblAmountFormatter
      '
      Me.ErrorProvider1.SetIconAlignment(Me.lblAmountFormatter, CType(resources.GetObject("lblAmountFormatter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.lblAmountFormatter, "lblAmountFormatter")
      Me.lblAmountFormatter.Name = "lblAmountFormatter"
      '
      'lblTableModel
      '
      Me.ErrorProvider1.SetIconAlignment(Me.lblTableModel, CType(resources.GetObject("lblTableModel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.lblTableModel, "lblTableModel")
      Me.lblTableModel.Name = "lblTableModel"
      '
      'cmbAmountFormatter
      '
      Me.cmbAmountFormatter.DropDownListWidth = -1
      Me.cmbAmountFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
      Me.ErrorProvider1.SetIconAlignment(Me.cmbAmountFormatter, CType(resources.GetObject("cmbAmountFormatter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.cmbAmountFormatter.LimitToList = True
      resources.ApplyResources(Me.cmbAmountFormatter, "cmbAmountFormatter")
      Me.cmbAmountFormatter.Name = "cmbAmountFormatter"
      Me.cmbAmountFormatter.ShowOverflowIndicator = True
      '
      'gbxPONumberLocator
      '
      resources.ApplyResources(Me.gbxPONumberLocator, "gbxPONumberLocator")
      Me.gbxPONumberLocator.Controls.Add(Me.nudMinConfVendorIDLocator)
      Me.gbxPONumberLocator.Controls.Add(Me.lblMinConfVendorIDLocator)
      Me.gbxPONumberLocator.Controls.Add(Me.lblVendorID)
      Me.gbxPONumberLocator.Controls.Add(Me.chkDoDiscovery)
      Me.gbxPONumberLocator.Controls.Add(Me.cmbVendorIDLocator)
      Me.gbxPONumberLocator.Controls.Add(Me.nudMaxPo)
      Me.gbxPONumberLocator.Controls.Add(Me.lblMaxPONumbers)
      Me.gbxPONumberLocator.Controls.Add(Me.btnFormatterProperties)
      Me.gbxPONumberLocator.Controls.Add(Me.btnFormatting)
      Me.gbxPONumberLocator.Controls.Add(Me.nudMinConf)
      Me.gbxPONumberLocator.Controls.Add(Me.lblFormatter)
      Me.gbxPONumberLocator.Controls.Add(Me.cmbFormatter)
      Me.gbxPONumberLocator.Controls.Add(Me.lblPONumberLocator)
      Me.gbxPONumberLocator.Controls.Add(Me.cmbPONumberLocator)
      Me.gbxPONumberLocator.Controls.Add(Me.lblMinConf)
      Me.ErrorProvider1.SetIconAlignment(Me.gbxPONumberLocator, CType(resources.GetObject("gbxPONumberLocator.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.gbxPONumberLocator.Name = "gbxPONumberLocator"
      Me.gbxPONumberLocator.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
      '
      'nudMinConfVendorIDLocator
      '
      resources.ApplyResources(Me.nudMinConfVendorIDLocator, "nudMinConfVendorIDLocator")
      Me.ErrorProvider1.SetIconAlignment(Me.nudMinConfVendorIDLocator, CType(resources.GetObject("nudMinConfVendorIDLocator.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.nudMinConfVendorIDLocator.Name = "nudMinConfVendorIDLocator"
      '
      'lblMinConfVendorIDLocator
      '
      resources.ApplyResources(Me.lblMinConfVendorIDLocator, "lblMinConfVendorIDLocator")
      Me.ErrorProvider1.SetIconAlignment(Me.lblMinConfVendorIDLocator, CType(resources.GetObject("lblMinConfVendorIDLocator.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.lblMinConfVendorIDLocator.Name = "lblMinConfVendorIDLocator"
      '
      'lblVendorID
      '
      resources.ApplyResources(Appearance4, "Appearance4")
      resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
      Appearance4.ForceApplyResources = "FontData|"
      Me.lblVendorID.Appearance = Appearance4
      Me.ErrorProvider1.SetIconAlignment(Me.lblVendorID, CType(resources.GetObject("lblVendorID.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.lblVendorID, "lblVendorID")
      Me.lblVendorID.Name = "lblVendorID"
      '
      'chkDoDiscovery
      '
      Me.chkDoDiscovery.Checked = True
      Me.chkDoDiscovery.CheckState = System.Windows.Forms.CheckState.Checked
      resources.ApplyResources(Me.chkDoDiscovery, "chkDoDiscovery")
      Me.chkDoDiscovery.Name = "chkDoDiscovery"
      Me.chkDoDiscovery.UseVisualStyleBackColor = True
      '
      'cmbVendorIDLocator
      '
      resources.ApplyResources(Me.cmbVendorIDLocator, "cmbVendorIDLocator")
      Me.cmbVendorIDLocator.DropDownListWidth = -1
      Me.cmbVendorIDLocator.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
      Me.ErrorProvider1.SetIconAlignment(Me.cmbVendorIDLocator, CType(resources.GetObject("cmbVendorIDLocator.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.cmbVendorIDLocator.LimitToList = True
      Me.cmbVendorIDLocator.Name = "cmbVendorIDLocator"
      Me.cmbVendorIDLocator.ShowOverflowIndicator = True
      '
      'nudMaxPo
      '
      Me.ErrorProvider1.SetIconAlignment(Me.nudMaxPo, CType(resources.GetObject("nudMaxPo.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.nudMaxPo, "nudMaxPo")
      Me.nudMaxPo.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
      Me.nudMaxPo.Name = "nudMaxPo"
      '
      'lblMaxPONumbers
      '
      resources.ApplyResources(Me.lblMaxPONumbers, "lblMaxPONumbers")
      Me.lblMaxPONumbers.Name = "lblMaxPONumbers"
      '
      'btnFormatterProperties
      '
      resources.ApplyResources(Me.btnFormatterProperties, "btnFormatterProperties")
      Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
      resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
      resources.ApplyResources(Appearance2, "Appearance2")
      Appearance2.ForceApplyResources = "FontData|"
      Me.btnFormatterProperties.Appearance = Appearance2
      Me.ErrorProvider1.SetIconAlignment(Me.btnFormatterProperties, CType(resources.GetObject("btnFormatterProperties.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.btnFormatterProperties.Name = "btnFormatterProperties"
      '
      'btnFormatting
      '
      resources.ApplyResources(Me.btnFormatting, "btnFormatting")
      Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
      resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
      resources.ApplyResources(Appearance3, "Appearance3")
      Appearance3.ForceApplyResources = "FontData|"
      Me.btnFormatting.Appearance = Appearance3
      Me.ErrorProvider1.SetIconAlignment(Me.btnFormatting, CType(resources.GetObject("btnFormatting.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.btnFormatting.Name = "btnFormatting"
      '
      'nudMinConf
      '
      resources.ApplyResources(Me.nudMinConf, "nudMinConf")
      Me.ErrorProvider1.SetIconAlignment(Me.nudMinConf, CType(resources.GetObject("nudMinConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.nudMinConf.Name = "nudMinConf"
      '
      'lblFormatter
      '
      resources.ApplyResources(Me.lblFormatter, "lblFormatter")
      Me.ErrorProvider1.SetIconAlignment(Me.lblFormatter, CType(resources.GetObject("lblFormatter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.lblFormatter.Name = "lblFormatter"
      '
      'cmbFormatter
      '
      resources.ApplyResources(Me.cmbFormatter, "cmbFormatter")
      Me.cmbFormatter.DropDownListWidth = -1
      Me.cmbFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
      Me.ErrorProvider1.SetIconAlignment(Me.cmbFormatter, CType(resources.GetObject("cmbFormatter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.cmbFormatter.LimitToList = True
      Me.cmbFormatter.Name = "cmbFormatter"
      Me.cmbFormatter.ShowOverflowIndicator = True
      '
      'lblPONumberLocator
      '
      resources.ApplyResources(Appearance1, "Appearance1")
      resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
      Appearance1.ForceApplyResources = "FontData|"
      Me.lblPONumberLocator.Appearance = Appearance1
      Me.ErrorProvider1.SetIconAlignment(Me.lblPONumberLocator, CType(resources.GetObject("lblPONumberLocator.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      resources.ApplyResources(Me.lblPONumberLocator, "lblPONumberLocator")
      Me.lblPONumberLocator.Name = "lblPONumberLocator"
      '
      'cmbPONumberLocator
      '
      resources.ApplyResources(Me.cmbPONumberLocator, "cmbPONumberLocator")
      Me.cmbPONumberLocator.DropDownListWidth = -1
      Me.cmbPONumberLocator.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
      Me.ErrorProvider1.SetIconAlignment(Me.cmbPONumberLocator, CType(resources.GetObject("cmbPONumberLocator.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.cmbPONumberLocator.LimitToList = True
      Me.cmbPONumberLocator.Name = "cmbPONumberLocator"
      Me.cmbPONumberLocator.ShowOverflowIndicator = True
      '
      'lblMinConf
      '
      resources.ApplyResources(Me.lblMinConf, "lblMinConf")
      Me.ErrorProvider1.SetIconAlignment(Me.lblMinConf, CType(resources.GetObject("lblMinConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.lblMinConf.Name = "lblMinConf"
      '
      'ErrorProvider1
      '
      Me.ErrorProvider1.ContainerControl = Me
      resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
      '
      'clbCountriesPanel
      '
      resources.ApplyResources(Me.clbCountriesPanel, "clbCountriesPanel")
      Me.clbCountriesPanel.Controls.Add(Me.clbCountries)
      Me.ErrorProvider1.SetIconAlignment(Me.clbCountriesPanel, CType(resources.GetObject("clbCountriesPanel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.clbCountriesPanel.Name = "clbCountriesPanel"
      '
      'clbCountries
      '
      resources.ApplyResources(Me.clbCountries, "clbCountries")
      Me.clbCountries.CheckOnClick = True
      Me.clbCountries.FormattingEnabled = True
      Me.ErrorProvider1.SetIconAlignment(Me.clbCountries, CType(resources.GetObject("clbCountries.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.clbCountries.Name = "clbCountries"
      '
      'btnCountrySettings
      '
      resources.ApplyResources(Me.btnCountrySettings, "btnCountrySettings")
      Me.ErrorProvider1.SetIconAlignment(Me.btnCountrySettings, CType(resources.GetObject("btnCountrySettings.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.btnCountrySettings.Name = "btnCountrySettings"
      Me.btnCountrySettings.UseVisualStyleBackColor = True
      '
      'gbxSupportedCountries
      '
      resources.ApplyResources(Me.gbxSupportedCountries, "gbxSupportedCountries")
      Me.gbxSupportedCountries.Controls.Add(Me.clbCountriesPanel)
      Me.gbxSupportedCountries.Controls.Add(Me.btnCountrySettings)
      Me.ErrorProvider1.SetIconAlignment(Me.gbxSupportedCountries, CType(resources.GetObject("gbxSupportedCountries.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.gbxSupportedCountries.Name = "gbxSupportedCountries"
      Me.gbxSupportedCountries.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
      '
      'lbOverPriceDifference
      '
      resources.ApplyResources(Me.lbOverPriceDifference, "lbOverPriceDifference")
      Me.lbOverPriceDifference.Name = "lbOverPriceDifference"
      '
      'nudOverPriceDifference
      '
      resources.ApplyResources(Me.nudOverPriceDifference, "nudOverPriceDifference")
      Me.nudOverPriceDifference.Name = "nudOverPriceDifference"
      '
      'lbUnderPriceDifference
      '
      resources.ApplyResources(Me.lbUnderPriceDifference, "lbUnderPriceDifference")
      Me.lbUnderPriceDifference.Name = "lbUnderPriceDifference"
      '
      'nudUnderPriceDifference
      '
      resources.ApplyResources(Me.nudUnderPriceDifference, "nudUnderPriceDifference")
      Me.nudUnderPriceDifference.Name = "nudUnderPriceDifference"
      '
      'gbxAmountSettings
      '
      resources.ApplyResources(Me.gbxAmountSettings, "gbxAmountSettings")
      Me.gbxAmountSettings.Controls.Add(Me.lbPercent2)
      Me.gbxAmountSettings.Controls.Add(Me.lbPercent)
      Me.gbxAmountSettings.Controls.Add(Me.nudUnderPriceDifference)
      Me.gbxAmountSettings.Controls.Add(Me.lbOverPriceDifference)
      Me.gbxAmountSettings.Controls.Add(Me.nudOverPriceDifference)
      Me.gbxAmountSettings.Controls.Add(Me.lbUnderPriceDifference)
      Me.gbxAmountSettings.Name = "gbxAmountSettings"
      Me.gbxAmountSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
      '
      'lbPercent2
      '
      resources.ApplyResources(Me.lbPercent2, "lbPercent2")
      Me.lbPercent2.Name = "lbPercent2"
      '
      'lbPercent
      '
      resources.ApplyResources(Me.lbPercent, "lbPercent")
      Me.lbPercent.Name = "lbPercent"
      '
      'UltraToolTipManager1
      '
      Me.UltraToolTipManager1.ContainingControl = Me
      '
      'ctlGeneral
      '
      resources.ApplyResources(Me, "$this")
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.Color.Transparent
      Me.Controls.Add(Me.gbxAmountSettings)
      Me.Controls.Add(Me.gbxPONumberLocator)
      Me.Controls.Add(Me.gbxSupportedCountries)
      Me.Controls.Add(Me.gbxTableModel)
      Me.ErrorProvider1.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
      Me.Name = "ctlGeneral"
      CType(Me.gbxTableModel, System.ComponentModel.ISupportInitialize).EndInit()
      Me.gbxTableModel.ResumeLayout(False)
      Me.gbxTableModel.PerformLayout()
      CType(Me.cmbPercentageFormatter, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cmbTableModels, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cmbAmountFormatter, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.gbxPONumberLocator, System.ComponentModel.ISupportInitialize).EndInit()
      Me.gbxPONumberLocator.ResumeLayout(False)
      Me.gbxPONumberLocator.PerformLayout()
      CType(Me.nudMinConfVendorIDLocator, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cmbVendorIDLocator, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.nudMaxPo, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.nudMinConf, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cmbFormatter, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cmbPONumberLocator, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.clbCountriesPanel.ResumeLayout(False)
      CType(Me.gbxSupportedCountries, System.ComponentModel.ISupportInitialize).EndInit()
      Me.gbxSupportedCountries.ResumeLayout(False)
      CType(Me.nudOverPriceDifference, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.nudUnderPriceDifference, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.gbxAmountSettings, System.ComponentModel.ISupportInitialize).EndInit()
      Me.gbxAmountSettings.ResumeLayout(False)
      Me.gbxAmountSettings.PerformLayout()
      Me.ResumeLayout(False)

    End Sub
  Friend WithEvents gbxTableModel As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents gbxPONumberLocator As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents lblFormatter As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cmbFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents lblPONumberLocator As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cmbPONumberLocator As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents lblMinConf As System.Windows.Forms.Label
  Friend WithEvents nudMinConf As System.Windows.Forms.NumericUpDown
  Friend WithEvents btnTableModels As Infragistics.Win.Misc.UltraButton
  Friend WithEvents cmbTableModels As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents lblTableModel As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
  Friend WithEvents btnFormatterProperties As Infragistics.Win.Misc.UltraButton
  Friend WithEvents btnFormatting As Infragistics.Win.Misc.UltraButton
  Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
  Friend WithEvents btnAmountFormatterProperties As Infragistics.Win.Misc.UltraButton
  Friend WithEvents lblAmountFormatter As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cmbAmountFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents gbxSupportedCountries As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents clbCountriesPanel As System.Windows.Forms.Panel
  Friend WithEvents clbCountries As System.Windows.Forms.CheckedListBox
  Friend WithEvents btnCountrySettings As System.Windows.Forms.Button
  Friend WithEvents btnPercentageFormatterProperties As Infragistics.Win.Misc.UltraButton
  Friend WithEvents btnFormatters As Infragistics.Win.Misc.UltraButton
  Friend WithEvents lblPercentageFormatter As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cmbPercentageFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents lblVendorID As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cmbVendorIDLocator As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents nudMaxPo As System.Windows.Forms.NumericUpDown
  Friend WithEvents lblMaxPONumbers As System.Windows.Forms.Label
  Friend WithEvents nudOverPriceDifference As System.Windows.Forms.NumericUpDown
  Friend WithEvents lbOverPriceDifference As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents nudUnderPriceDifference As System.Windows.Forms.NumericUpDown
  Friend WithEvents lbUnderPriceDifference As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents gbxAmountSettings As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents lbPercent2 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lbPercent As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents chkDoDiscovery As System.Windows.Forms.CheckBox
  Friend WithEvents nudMinConfVendorIDLocator As System.Windows.Forms.NumericUpDown
  Friend WithEvents lblMinConfVendorIDLocator As System.Windows.Forms.Label

End Class
