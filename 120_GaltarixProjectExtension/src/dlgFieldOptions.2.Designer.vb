Partial Class dlgFieldOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgFieldOptions))
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkDefault = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDefaultValue = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRereadMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tbRereadMinConf = New Galtarix.Shared.TrackBar()
        Me.btnEditProfile = New Infragistics.Win.Misc.UltraButton()
        Me.btnOCR = New Infragistics.Win.Misc.UltraButton()
        Me.cmbOcrProfiles = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.grpValidationThresholds = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkAlwaysValid = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtMinValidConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblMinValidDist = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMinValidConf = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMinValidDist = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkMustConfirmField = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.tbMinValidDist = New Galtarix.Shared.TrackBar()
        Me.tbMinValidConf = New Galtarix.Shared.TrackBar()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkMonitorForAutoTraining = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnLocalizations = New Infragistics.Win.Misc.UltraButton()
        Me.chkUseForStatistics = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowInTrainingDialog = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDisplayName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uceGroupName = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.grpFormatting = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkForceCapital = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnDefineFormats = New Infragistics.Win.Misc.UltraButton()
        Me.uceFieldFormatting = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.grpLocatorThreshold = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtMinCopyConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tbMinCopyConf = New Galtarix.Shared.TrackBar()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpCorrection = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblWholeField = New Infragistics.Win.Misc.UltraLabel()
        Me.nudValueN = New System.Windows.Forms.NumericUpDown()
        Me.chkCorrection = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblValueN = New Infragistics.Win.Misc.UltraLabel()
        Me.uceCorrectionMode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.tbProportion = New Galtarix.Shared.TrackBar()
        Me.lblProportion = New Infragistics.Win.Misc.UltraLabel()
        Me.uteProportion = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpVerification = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkDoubleKeyingShowValues = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfirmWithoutChange = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optVerificationMode = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.chkVerification = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.TabOptions = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.WarningProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.WarningProvider2 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.txtRereadMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOcrProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpValidationThresholds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpValidationThresholds.SuspendLayout()
        CType(Me.chkAlwaysValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinValidConf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinValidDist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMustConfirmField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.chkMonitorForAutoTraining, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseForStatistics, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowInTrainingDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisplayName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceGroupName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormatting.SuspendLayout()
        CType(Me.chkForceCapital, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceFieldFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLocatorThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLocatorThreshold.SuspendLayout()
        CType(Me.txtMinCopyConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.grpCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCorrection.SuspendLayout()
        CType(Me.nudValueN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceCorrectionMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteProportion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVerification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVerification.SuspendLayout()
        CType(Me.chkDoubleKeyingShowValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkConfirmWithoutChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optVerificationMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabOptions.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarningProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarningProvider2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraGroupBox3)
        Me.UltraTabPageControl3.Controls.Add(Me.grpValidationThresholds)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl3.Controls.Add(Me.grpFormatting)
        Me.UltraTabPageControl3.Controls.Add(Me.grpLocatorThreshold)
        Me.ErrorProvider.SetIconAlignment(Me.UltraTabPageControl3, CType(resources.GetObject("UltraTabPageControl3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.UltraTabPageControl3, CType(resources.GetObject("UltraTabPageControl3.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraTabPageControl3, CType(resources.GetObject("UltraTabPageControl3.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.chkDefault)
        Me.UltraGroupBox1.Controls.Add(Me.txtDefaultValue)
        Me.WarningProvider1.SetIconAlignment(Me.UltraGroupBox1, CType(resources.GetObject("UltraGroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.UltraGroupBox1, CType(resources.GetObject("UltraGroupBox1.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraGroupBox1, CType(resources.GetObject("UltraGroupBox1.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkDefault
        '
        Me.chkDefault.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkDefault, CType(resources.GetObject("chkDefault.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkDefault, CType(resources.GetObject("chkDefault.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkDefault, CType(resources.GetObject("chkDefault.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkDefault, "chkDefault")
        Me.chkDefault.Name = "chkDefault"
        '
        'txtDefaultValue
        '
        resources.ApplyResources(Me.txtDefaultValue, "txtDefaultValue")
        Me.WarningProvider2.SetIconAlignment(Me.txtDefaultValue, CType(resources.GetObject("txtDefaultValue.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.txtDefaultValue, CType(resources.GetObject("txtDefaultValue.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.txtDefaultValue, CType(resources.GetObject("txtDefaultValue.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.txtDefaultValue.Name = "txtDefaultValue"
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel4)
        Me.UltraGroupBox3.Controls.Add(Me.txtRereadMinConf)
        Me.UltraGroupBox3.Controls.Add(Me.tbRereadMinConf)
        Me.UltraGroupBox3.Controls.Add(Me.btnEditProfile)
        Me.UltraGroupBox3.Controls.Add(Me.btnOCR)
        Me.UltraGroupBox3.Controls.Add(Me.cmbOcrProfiles)
        Me.WarningProvider1.SetIconAlignment(Me.UltraGroupBox3, CType(resources.GetObject("UltraGroupBox3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.UltraGroupBox3, CType(resources.GetObject("UltraGroupBox3.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraGroupBox3, CType(resources.GetObject("UltraGroupBox3.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel4
        '
        resources.ApplyResources(Appearance8, "Appearance8")
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForceApplyResources = "|FontData"
        Me.UltraLabel4.Appearance = Appearance8
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.UltraLabel4, CType(resources.GetObject("UltraLabel4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.UltraLabel4, CType(resources.GetObject("UltraLabel4.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraLabel4, CType(resources.GetObject("UltraLabel4.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'txtRereadMinConf
        '
        Me.WarningProvider2.SetIconAlignment(Me.txtRereadMinConf, CType(resources.GetObject("txtRereadMinConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.txtRereadMinConf, CType(resources.GetObject("txtRereadMinConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.txtRereadMinConf, CType(resources.GetObject("txtRereadMinConf.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.txtRereadMinConf, "txtRereadMinConf")
        Me.txtRereadMinConf.MaxLength = 8
        Me.txtRereadMinConf.Name = "txtRereadMinConf"
        Me.ToolTip.SetToolTip(Me.txtRereadMinConf, resources.GetString("txtRereadMinConf.ToolTip"))
        '
        'tbRereadMinConf
        '
        Me.tbRereadMinConf.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.tbRereadMinConf, CType(resources.GetObject("tbRereadMinConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.tbRereadMinConf, CType(resources.GetObject("tbRereadMinConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.tbRereadMinConf, CType(resources.GetObject("tbRereadMinConf.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tbRereadMinConf, "tbRereadMinConf")
        Me.tbRereadMinConf.LargeChange = 10
        Me.tbRereadMinConf.Maximum = 100
        Me.tbRereadMinConf.Name = "tbRereadMinConf"
        Me.tbRereadMinConf.TickFrequency = 10
        Me.ToolTip.SetToolTip(Me.tbRereadMinConf, resources.GetString("tbRereadMinConf.ToolTip"))
        '
        'btnEditProfile
        '
        Appearance3.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.Properties_16_256
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.btnEditProfile.Appearance = Appearance3
        Me.btnEditProfile.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.btnEditProfile, CType(resources.GetObject("btnEditProfile.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnEditProfile, CType(resources.GetObject("btnEditProfile.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnEditProfile, CType(resources.GetObject("btnEditProfile.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.btnEditProfile, "btnEditProfile")
        Me.btnEditProfile.Name = "btnEditProfile"
        Me.ToolTip.SetToolTip(Me.btnEditProfile, resources.GetString("btnEditProfile.ToolTip"))
        '
        'btnOCR
        '
        resources.ApplyResources(Me.btnOCR, "btnOCR")
        Me.ErrorProvider.SetIconAlignment(Me.btnOCR, CType(resources.GetObject("btnOCR.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnOCR, CType(resources.GetObject("btnOCR.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnOCR, CType(resources.GetObject("btnOCR.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnOCR.Name = "btnOCR"
        '
        'cmbOcrProfiles
        '
        resources.ApplyResources(Me.cmbOcrProfiles, "cmbOcrProfiles")
        Me.cmbOcrProfiles.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.WarningProvider1.SetIconAlignment(Me.cmbOcrProfiles, CType(resources.GetObject("cmbOcrProfiles.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.cmbOcrProfiles, CType(resources.GetObject("cmbOcrProfiles.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.cmbOcrProfiles, CType(resources.GetObject("cmbOcrProfiles.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.cmbOcrProfiles.Name = "cmbOcrProfiles"
        '
        'grpValidationThresholds
        '
        Me.grpValidationThresholds.Controls.Add(Me.chkAlwaysValid)
        Me.grpValidationThresholds.Controls.Add(Me.txtMinValidConf)
        Me.grpValidationThresholds.Controls.Add(Me.lblMinValidDist)
        Me.grpValidationThresholds.Controls.Add(Me.lblMinValidConf)
        Me.grpValidationThresholds.Controls.Add(Me.txtMinValidDist)
        Me.grpValidationThresholds.Controls.Add(Me.chkMustConfirmField)
        Me.grpValidationThresholds.Controls.Add(Me.tbMinValidDist)
        Me.grpValidationThresholds.Controls.Add(Me.tbMinValidConf)
        Me.WarningProvider1.SetIconAlignment(Me.grpValidationThresholds, CType(resources.GetObject("grpValidationThresholds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.grpValidationThresholds, CType(resources.GetObject("grpValidationThresholds.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.grpValidationThresholds, CType(resources.GetObject("grpValidationThresholds.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.grpValidationThresholds, "grpValidationThresholds")
        Me.grpValidationThresholds.Name = "grpValidationThresholds"
        Me.grpValidationThresholds.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkAlwaysValid
        '
        Me.chkAlwaysValid.BackColor = System.Drawing.Color.Transparent
        Me.chkAlwaysValid.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkAlwaysValid, CType(resources.GetObject("chkAlwaysValid.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkAlwaysValid, CType(resources.GetObject("chkAlwaysValid.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkAlwaysValid, CType(resources.GetObject("chkAlwaysValid.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkAlwaysValid, "chkAlwaysValid")
        Me.chkAlwaysValid.Name = "chkAlwaysValid"
        Me.ToolTip.SetToolTip(Me.chkAlwaysValid, resources.GetString("chkAlwaysValid.ToolTip"))
        '
        'txtMinValidConf
        '
        Me.WarningProvider2.SetIconAlignment(Me.txtMinValidConf, CType(resources.GetObject("txtMinValidConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.txtMinValidConf, CType(resources.GetObject("txtMinValidConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.txtMinValidConf, CType(resources.GetObject("txtMinValidConf.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.txtMinValidConf, "txtMinValidConf")
        Me.txtMinValidConf.MaxLength = 8
        Me.txtMinValidConf.Name = "txtMinValidConf"
        Me.ToolTip.SetToolTip(Me.txtMinValidConf, resources.GetString("txtMinValidConf.ToolTip"))
        '
        'lblMinValidDist
        '
        resources.ApplyResources(Appearance10, "Appearance10")
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        Appearance10.ForceApplyResources = "|FontData"
        Me.lblMinValidDist.Appearance = Appearance10
        Me.lblMinValidDist.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblMinValidDist, CType(resources.GetObject("lblMinValidDist.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.lblMinValidDist, CType(resources.GetObject("lblMinValidDist.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.lblMinValidDist, CType(resources.GetObject("lblMinValidDist.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.lblMinValidDist, "lblMinValidDist")
        Me.lblMinValidDist.Name = "lblMinValidDist"
        '
        'lblMinValidConf
        '
        resources.ApplyResources(Appearance11, "Appearance11")
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        Appearance11.ForceApplyResources = "|FontData"
        Me.lblMinValidConf.Appearance = Appearance11
        Me.lblMinValidConf.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblMinValidConf, CType(resources.GetObject("lblMinValidConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.lblMinValidConf, CType(resources.GetObject("lblMinValidConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.lblMinValidConf, CType(resources.GetObject("lblMinValidConf.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.lblMinValidConf, "lblMinValidConf")
        Me.lblMinValidConf.Name = "lblMinValidConf"
        '
        'txtMinValidDist
        '
        Me.WarningProvider2.SetIconAlignment(Me.txtMinValidDist, CType(resources.GetObject("txtMinValidDist.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.txtMinValidDist, CType(resources.GetObject("txtMinValidDist.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.txtMinValidDist, CType(resources.GetObject("txtMinValidDist.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.txtMinValidDist, "txtMinValidDist")
        Me.txtMinValidDist.MaxLength = 8
        Me.txtMinValidDist.Name = "txtMinValidDist"
        Me.ToolTip.SetToolTip(Me.txtMinValidDist, resources.GetString("txtMinValidDist.ToolTip"))
        '
        'chkMustConfirmField
        '
        Me.chkMustConfirmField.BackColor = System.Drawing.Color.Transparent
        Me.chkMustConfirmField.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkMustConfirmField, CType(resources.GetObject("chkMustConfirmField.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkMustConfirmField, CType(resources.GetObject("chkMustConfirmField.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkMustConfirmField, CType(resources.GetObject("chkMustConfirmField.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkMustConfirmField, "chkMustConfirmField")
        Me.chkMustConfirmField.Name = "chkMustConfirmField"
        '
        'tbMinValidDist
        '
        Me.tbMinValidDist.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.tbMinValidDist, CType(resources.GetObject("tbMinValidDist.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.tbMinValidDist, CType(resources.GetObject("tbMinValidDist.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.tbMinValidDist, CType(resources.GetObject("tbMinValidDist.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tbMinValidDist, "tbMinValidDist")
        Me.tbMinValidDist.LargeChange = 10
        Me.tbMinValidDist.Maximum = 100
        Me.tbMinValidDist.Name = "tbMinValidDist"
        Me.tbMinValidDist.TickFrequency = 10
        Me.ToolTip.SetToolTip(Me.tbMinValidDist, resources.GetString("tbMinValidDist.ToolTip"))
        '
        'tbMinValidConf
        '
        Me.tbMinValidConf.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.tbMinValidConf, CType(resources.GetObject("tbMinValidConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.tbMinValidConf, CType(resources.GetObject("tbMinValidConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.tbMinValidConf, CType(resources.GetObject("tbMinValidConf.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tbMinValidConf, "tbMinValidConf")
        Me.tbMinValidConf.LargeChange = 10
        Me.tbMinValidConf.Maximum = 100
        Me.tbMinValidConf.Name = "tbMinValidConf"
        Me.tbMinValidConf.TickFrequency = 10
        Me.ToolTip.SetToolTip(Me.tbMinValidConf, resources.GetString("tbMinValidConf.ToolTip"))
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.chkMonitorForAutoTraining)
        Me.UltraGroupBox2.Controls.Add(Me.btnLocalizations)
        Me.UltraGroupBox2.Controls.Add(Me.chkUseForStatistics)
        Me.UltraGroupBox2.Controls.Add(Me.chkShowInTrainingDialog)
        Me.UltraGroupBox2.Controls.Add(Me.txtDisplayName)
        Me.UltraGroupBox2.Controls.Add(Me.uceGroupName)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel3)
        Me.WarningProvider1.SetIconAlignment(Me.UltraGroupBox2, CType(resources.GetObject("UltraGroupBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.UltraGroupBox2, CType(resources.GetObject("UltraGroupBox2.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraGroupBox2, CType(resources.GetObject("UltraGroupBox2.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkMonitorForAutoTraining
        '
        Me.chkMonitorForAutoTraining.BackColor = System.Drawing.Color.Transparent
        Me.chkMonitorForAutoTraining.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkMonitorForAutoTraining, "chkMonitorForAutoTraining")
        Me.WarningProvider1.SetIconAlignment(Me.chkMonitorForAutoTraining, CType(resources.GetObject("chkMonitorForAutoTraining.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkMonitorForAutoTraining, CType(resources.GetObject("chkMonitorForAutoTraining.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkMonitorForAutoTraining, CType(resources.GetObject("chkMonitorForAutoTraining.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.chkMonitorForAutoTraining.Name = "chkMonitorForAutoTraining"
        '
        'btnLocalizations
        '
        Appearance12.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.Localization
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.btnLocalizations.Appearance = Appearance12
        Me.btnLocalizations.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.btnLocalizations, CType(resources.GetObject("btnLocalizations.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnLocalizations, CType(resources.GetObject("btnLocalizations.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnLocalizations, CType(resources.GetObject("btnLocalizations.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.btnLocalizations, "btnLocalizations")
        Me.btnLocalizations.Name = "btnLocalizations"
        '
        'chkUseForStatistics
        '
        Me.chkUseForStatistics.BackColor = System.Drawing.Color.Transparent
        Me.chkUseForStatistics.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkUseForStatistics, CType(resources.GetObject("chkUseForStatistics.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkUseForStatistics, CType(resources.GetObject("chkUseForStatistics.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkUseForStatistics, CType(resources.GetObject("chkUseForStatistics.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkUseForStatistics, "chkUseForStatistics")
        Me.chkUseForStatistics.Name = "chkUseForStatistics"
        '
        'chkShowInTrainingDialog
        '
        Me.chkShowInTrainingDialog.BackColor = System.Drawing.Color.Transparent
        Me.chkShowInTrainingDialog.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkShowInTrainingDialog, CType(resources.GetObject("chkShowInTrainingDialog.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkShowInTrainingDialog, CType(resources.GetObject("chkShowInTrainingDialog.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkShowInTrainingDialog, CType(resources.GetObject("chkShowInTrainingDialog.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkShowInTrainingDialog, "chkShowInTrainingDialog")
        Me.chkShowInTrainingDialog.Name = "chkShowInTrainingDialog"
        '
        'txtDisplayName
        '
        Me.WarningProvider2.SetIconAlignment(Me.txtDisplayName, CType(resources.GetObject("txtDisplayName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.txtDisplayName, CType(resources.GetObject("txtDisplayName.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.txtDisplayName, CType(resources.GetObject("txtDisplayName.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.txtDisplayName, "txtDisplayName")
        Me.txtDisplayName.Name = "txtDisplayName"
        '
        'uceGroupName
        '
        Me.WarningProvider1.SetIconAlignment(Me.uceGroupName, CType(resources.GetObject("uceGroupName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.uceGroupName, CType(resources.GetObject("uceGroupName.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.uceGroupName, CType(resources.GetObject("uceGroupName.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.uceGroupName, "uceGroupName")
        Me.uceGroupName.Name = "uceGroupName"
        '
        'UltraLabel2
        '
        resources.ApplyResources(Appearance7, "Appearance7")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        Appearance7.ForceApplyResources = "|FontData"
        Me.UltraLabel2.Appearance = Appearance7
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.UltraLabel2, CType(resources.GetObject("UltraLabel2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.UltraLabel2, CType(resources.GetObject("UltraLabel2.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraLabel2, CType(resources.GetObject("UltraLabel2.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'UltraLabel3
        '
        resources.ApplyResources(Appearance17, "Appearance17")
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        Appearance17.ForceApplyResources = "|FontData"
        Me.UltraLabel3.Appearance = Appearance17
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.UltraLabel3, CType(resources.GetObject("UltraLabel3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.UltraLabel3, CType(resources.GetObject("UltraLabel3.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraLabel3, CType(resources.GetObject("UltraLabel3.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'grpFormatting
        '
        Me.grpFormatting.Controls.Add(Me.chkForceCapital)
        Me.grpFormatting.Controls.Add(Me.btnDefineFormats)
        Me.grpFormatting.Controls.Add(Me.uceFieldFormatting)
        Me.grpFormatting.Controls.Add(Me.Label4)
        Me.WarningProvider1.SetIconAlignment(Me.grpFormatting, CType(resources.GetObject("grpFormatting.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.grpFormatting, CType(resources.GetObject("grpFormatting.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.grpFormatting, CType(resources.GetObject("grpFormatting.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.grpFormatting, "grpFormatting")
        Me.grpFormatting.Name = "grpFormatting"
        Me.grpFormatting.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkForceCapital
        '
        Me.chkForceCapital.BackColor = System.Drawing.Color.Transparent
        Me.chkForceCapital.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkForceCapital, CType(resources.GetObject("chkForceCapital.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkForceCapital, CType(resources.GetObject("chkForceCapital.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkForceCapital, CType(resources.GetObject("chkForceCapital.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkForceCapital, "chkForceCapital")
        Me.chkForceCapital.Name = "chkForceCapital"
        '
        'btnDefineFormats
        '
        Me.btnDefineFormats.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.btnDefineFormats, CType(resources.GetObject("btnDefineFormats.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnDefineFormats, CType(resources.GetObject("btnDefineFormats.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnDefineFormats, CType(resources.GetObject("btnDefineFormats.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.btnDefineFormats, "btnDefineFormats")
        Me.btnDefineFormats.Name = "btnDefineFormats"
        '
        'uceFieldFormatting
        '
        Me.uceFieldFormatting.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.WarningProvider1.SetIconAlignment(Me.uceFieldFormatting, CType(resources.GetObject("uceFieldFormatting.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.uceFieldFormatting, CType(resources.GetObject("uceFieldFormatting.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.uceFieldFormatting, CType(resources.GetObject("uceFieldFormatting.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.uceFieldFormatting, "uceFieldFormatting")
        Me.uceFieldFormatting.Name = "uceFieldFormatting"
        Me.uceFieldFormatting.ShowOverflowIndicator = True
        '
        'Label4
        '
        resources.ApplyResources(Appearance9, "Appearance9")
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        Appearance9.ForceApplyResources = "|FontData"
        Me.Label4.Appearance = Appearance9
        Me.Label4.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'grpLocatorThreshold
        '
        Me.grpLocatorThreshold.Controls.Add(Me.txtMinCopyConf)
        Me.grpLocatorThreshold.Controls.Add(Me.tbMinCopyConf)
        Me.grpLocatorThreshold.Controls.Add(Me.UltraLabel1)
        Me.WarningProvider1.SetIconAlignment(Me.grpLocatorThreshold, CType(resources.GetObject("grpLocatorThreshold.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.grpLocatorThreshold, CType(resources.GetObject("grpLocatorThreshold.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.grpLocatorThreshold, CType(resources.GetObject("grpLocatorThreshold.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.grpLocatorThreshold, "grpLocatorThreshold")
        Me.grpLocatorThreshold.Name = "grpLocatorThreshold"
        Me.grpLocatorThreshold.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtMinCopyConf
        '
        Me.WarningProvider2.SetIconAlignment(Me.txtMinCopyConf, CType(resources.GetObject("txtMinCopyConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.txtMinCopyConf, CType(resources.GetObject("txtMinCopyConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.txtMinCopyConf, CType(resources.GetObject("txtMinCopyConf.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.txtMinCopyConf, "txtMinCopyConf")
        Me.txtMinCopyConf.MaxLength = 8
        Me.txtMinCopyConf.Name = "txtMinCopyConf"
        Me.ToolTip.SetToolTip(Me.txtMinCopyConf, resources.GetString("txtMinCopyConf.ToolTip"))
        '
        'tbMinCopyConf
        '
        Me.tbMinCopyConf.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.tbMinCopyConf, CType(resources.GetObject("tbMinCopyConf.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.tbMinCopyConf, CType(resources.GetObject("tbMinCopyConf.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.tbMinCopyConf, CType(resources.GetObject("tbMinCopyConf.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tbMinCopyConf, "tbMinCopyConf")
        Me.tbMinCopyConf.LargeChange = 10
        Me.tbMinCopyConf.Maximum = 100
        Me.tbMinCopyConf.Name = "tbMinCopyConf"
        Me.tbMinCopyConf.TickFrequency = 10
        Me.ToolTip.SetToolTip(Me.tbMinCopyConf, resources.GetString("tbMinCopyConf.ToolTip"))
        '
        'UltraLabel1
        '
        resources.ApplyResources(Appearance13, "Appearance13")
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        Appearance13.ForceApplyResources = "|FontData"
        Me.UltraLabel1.Appearance = Appearance13
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.UltraLabel1, CType(resources.GetObject("UltraLabel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.UltraLabel1, CType(resources.GetObject("UltraLabel1.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraLabel1, CType(resources.GetObject("UltraLabel1.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.grpCorrection)
        Me.UltraTabPageControl4.Controls.Add(Me.grpVerification)
        Me.ErrorProvider.SetIconAlignment(Me.UltraTabPageControl4, CType(resources.GetObject("UltraTabPageControl4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.UltraTabPageControl4, CType(resources.GetObject("UltraTabPageControl4.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.UltraTabPageControl4, CType(resources.GetObject("UltraTabPageControl4.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'grpCorrection
        '
        resources.ApplyResources(Me.grpCorrection, "grpCorrection")
        Me.grpCorrection.Controls.Add(Me.lblWholeField)
        Me.grpCorrection.Controls.Add(Me.nudValueN)
        Me.grpCorrection.Controls.Add(Me.chkCorrection)
        Me.grpCorrection.Controls.Add(Me.lblValueN)
        Me.grpCorrection.Controls.Add(Me.uceCorrectionMode)
        Me.grpCorrection.Controls.Add(Me.tbProportion)
        Me.grpCorrection.Controls.Add(Me.lblProportion)
        Me.grpCorrection.Controls.Add(Me.uteProportion)
        Me.WarningProvider1.SetIconAlignment(Me.grpCorrection, CType(resources.GetObject("grpCorrection.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.grpCorrection, CType(resources.GetObject("grpCorrection.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.grpCorrection, CType(resources.GetObject("grpCorrection.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.grpCorrection.Name = "grpCorrection"
        Me.grpCorrection.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblWholeField
        '
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        Me.lblWholeField.Appearance = Appearance5
        Me.lblWholeField.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblWholeField, CType(resources.GetObject("lblWholeField.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.lblWholeField, CType(resources.GetObject("lblWholeField.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.lblWholeField, CType(resources.GetObject("lblWholeField.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.lblWholeField, "lblWholeField")
        Me.lblWholeField.Name = "lblWholeField"
        '
        'nudValueN
        '
        Me.WarningProvider2.SetIconAlignment(Me.nudValueN, CType(resources.GetObject("nudValueN.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.nudValueN, CType(resources.GetObject("nudValueN.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.nudValueN, CType(resources.GetObject("nudValueN.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.nudValueN, "nudValueN")
        Me.nudValueN.Name = "nudValueN"
        '
        'chkCorrection
        '
        Me.chkCorrection.BackColor = System.Drawing.Color.Transparent
        Me.chkCorrection.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkCorrection, CType(resources.GetObject("chkCorrection.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkCorrection, CType(resources.GetObject("chkCorrection.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkCorrection, CType(resources.GetObject("chkCorrection.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkCorrection, "chkCorrection")
        Me.chkCorrection.Name = "chkCorrection"
        '
        'lblValueN
        '
        resources.ApplyResources(Appearance15, "Appearance15")
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        Appearance15.ForceApplyResources = "|FontData"
        Me.lblValueN.Appearance = Appearance15
        Me.lblValueN.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblValueN, CType(resources.GetObject("lblValueN.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.lblValueN, CType(resources.GetObject("lblValueN.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.lblValueN, CType(resources.GetObject("lblValueN.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.lblValueN, "lblValueN")
        Me.lblValueN.Name = "lblValueN"
        '
        'uceCorrectionMode
        '
        Me.uceCorrectionMode.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.WarningProvider1.SetIconAlignment(Me.uceCorrectionMode, CType(resources.GetObject("uceCorrectionMode.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.uceCorrectionMode, CType(resources.GetObject("uceCorrectionMode.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.uceCorrectionMode, CType(resources.GetObject("uceCorrectionMode.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        ValueListItem5.DataValue = "0"
        resources.ApplyResources(ValueListItem5, "ValueListItem5")
        ValueListItem5.ForceApplyResources = ""
        ValueListItem6.DataValue = "1"
        resources.ApplyResources(ValueListItem6, "ValueListItem6")
        ValueListItem6.ForceApplyResources = ""
        ValueListItem7.DataValue = "2"
        resources.ApplyResources(ValueListItem7, "ValueListItem7")
        ValueListItem7.ForceApplyResources = ""
        ValueListItem8.DataValue = "3"
        resources.ApplyResources(ValueListItem8, "ValueListItem8")
        ValueListItem8.ForceApplyResources = ""
        Me.uceCorrectionMode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8})
        resources.ApplyResources(Me.uceCorrectionMode, "uceCorrectionMode")
        Me.uceCorrectionMode.Name = "uceCorrectionMode"
        '
        'tbProportion
        '
        Me.tbProportion.BackColor = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.tbProportion, CType(resources.GetObject("tbProportion.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.tbProportion, CType(resources.GetObject("tbProportion.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.tbProportion, CType(resources.GetObject("tbProportion.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tbProportion, "tbProportion")
        Me.tbProportion.LargeChange = 10
        Me.tbProportion.Maximum = 100
        Me.tbProportion.Name = "tbProportion"
        Me.tbProportion.TickFrequency = 10
        '
        'lblProportion
        '
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        Me.lblProportion.Appearance = Appearance6
        Me.lblProportion.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.lblProportion, CType(resources.GetObject("lblProportion.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.lblProportion, CType(resources.GetObject("lblProportion.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.lblProportion, CType(resources.GetObject("lblProportion.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.lblProportion, "lblProportion")
        Me.lblProportion.Name = "lblProportion"
        '
        'uteProportion
        '
        Me.WarningProvider2.SetIconAlignment(Me.uteProportion, CType(resources.GetObject("uteProportion.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.uteProportion, CType(resources.GetObject("uteProportion.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.uteProportion, CType(resources.GetObject("uteProportion.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.uteProportion, "uteProportion")
        Me.uteProportion.MaxLength = 3
        Me.uteProportion.Name = "uteProportion"
        '
        'grpVerification
        '
        resources.ApplyResources(Me.grpVerification, "grpVerification")
        Me.grpVerification.Controls.Add(Me.chkDoubleKeyingShowValues)
        Me.grpVerification.Controls.Add(Me.chkConfirmWithoutChange)
        Me.grpVerification.Controls.Add(Me.optVerificationMode)
        Me.grpVerification.Controls.Add(Me.chkVerification)
        Me.WarningProvider1.SetIconAlignment(Me.grpVerification, CType(resources.GetObject("grpVerification.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.grpVerification, CType(resources.GetObject("grpVerification.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.grpVerification, CType(resources.GetObject("grpVerification.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.grpVerification.Name = "grpVerification"
        Me.grpVerification.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkDoubleKeyingShowValues
        '
        Me.chkDoubleKeyingShowValues.BackColor = System.Drawing.Color.Transparent
        Me.chkDoubleKeyingShowValues.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkDoubleKeyingShowValues, CType(resources.GetObject("chkDoubleKeyingShowValues.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkDoubleKeyingShowValues, CType(resources.GetObject("chkDoubleKeyingShowValues.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkDoubleKeyingShowValues, CType(resources.GetObject("chkDoubleKeyingShowValues.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkDoubleKeyingShowValues, "chkDoubleKeyingShowValues")
        Me.chkDoubleKeyingShowValues.Name = "chkDoubleKeyingShowValues"
        '
        'chkConfirmWithoutChange
        '
        Me.chkConfirmWithoutChange.BackColor = System.Drawing.Color.Transparent
        Me.chkConfirmWithoutChange.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkConfirmWithoutChange, CType(resources.GetObject("chkConfirmWithoutChange.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkConfirmWithoutChange, CType(resources.GetObject("chkConfirmWithoutChange.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkConfirmWithoutChange, CType(resources.GetObject("chkConfirmWithoutChange.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkConfirmWithoutChange, "chkConfirmWithoutChange")
        Me.chkConfirmWithoutChange.Name = "chkConfirmWithoutChange"
        '
        'optVerificationMode
        '
        Appearance4.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance4.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.optVerificationMode.Appearance = Appearance4
        Me.optVerificationMode.BackColor = System.Drawing.Color.Transparent
        Me.optVerificationMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.ErrorProvider.SetIconAlignment(Me.optVerificationMode, CType(resources.GetObject("optVerificationMode.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.optVerificationMode, CType(resources.GetObject("optVerificationMode.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.optVerificationMode, CType(resources.GetObject("optVerificationMode.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        ValueListItem1.DataValue = "Confirm"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "DoubleKeying"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = "ReadOnly"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.optVerificationMode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optVerificationMode.ItemSpacingVertical = 35
        resources.ApplyResources(Me.optVerificationMode, "optVerificationMode")
        Me.optVerificationMode.Name = "optVerificationMode"
        '
        'chkVerification
        '
        Me.chkVerification.BackColor = System.Drawing.Color.Transparent
        Me.chkVerification.BackColorInternal = System.Drawing.Color.Transparent
        Me.WarningProvider1.SetIconAlignment(Me.chkVerification, CType(resources.GetObject("chkVerification.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.chkVerification, CType(resources.GetObject("chkVerification.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.chkVerification, CType(resources.GetObject("chkVerification.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.chkVerification, "chkVerification")
        Me.chkVerification.Name = "chkVerification"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorProvider.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.ErrorProvider.SetIconAlignment(Me.btnOK, CType(resources.GetObject("btnOK.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnOK, CType(resources.GetObject("btnOK.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnOK, CType(resources.GetObject("btnOK.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnOK.Name = "btnOK"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance14.Image = resources.GetObject("Appearance14.Image")
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance14
        Me.ErrorProvider.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnHelp.Name = "btnHelp"
        '
        'TabOptions
        '
        Appearance1.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.TabOptions.Appearance = Appearance1
        Me.TabOptions.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.TabOptions.Controls.Add(Me.UltraTabPageControl3)
        Me.TabOptions.Controls.Add(Me.UltraTabPageControl4)
        Me.ErrorProvider.SetIconAlignment(Me.TabOptions, CType(resources.GetObject("TabOptions.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider2.SetIconAlignment(Me.TabOptions, CType(resources.GetObject("TabOptions.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.TabOptions, CType(resources.GetObject("TabOptions.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.TabOptions, "TabOptions")
        Me.TabOptions.Name = "TabOptions"
        Me.TabOptions.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TabOptions.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.TabOptions.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.MultiRowSizeToFit
        Appearance2.Image = 5
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        UltraTab1.Appearance = Appearance2
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        Appearance18.Image = 0
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        UltraTab2.Appearance = Appearance18
        UltraTab2.Key = "Classification"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.TabOptions.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.TabOptions.TabsPerRow = 5
        Me.TabOptions.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage2
        '
        Me.WarningProvider2.SetIconAlignment(Me.UltraTabSharedControlsPage2, CType(resources.GetObject("UltraTabSharedControlsPage2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.WarningProvider1.SetIconAlignment(Me.UltraTabSharedControlsPage2, CType(resources.GetObject("UltraTabSharedControlsPage2.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.UltraTabSharedControlsPage2, CType(resources.GetObject("UltraTabSharedControlsPage2.IconAlignment2"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.UltraTabSharedControlsPage2, "UltraTabSharedControlsPage2")
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'WarningProvider1
        '
        Me.WarningProvider1.ContainerControl = Me
        resources.ApplyResources(Me.WarningProvider1, "WarningProvider1")
        '
        'WarningProvider2
        '
        Me.WarningProvider2.ContainerControl = Me
        resources.ApplyResources(Me.WarningProvider2, "WarningProvider2")
        '
        'dlgFieldOptions
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TabOptions)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFieldOptions"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.txtRereadMinConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOcrProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpValidationThresholds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpValidationThresholds.ResumeLayout(False)
        Me.grpValidationThresholds.PerformLayout()
        CType(Me.chkAlwaysValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinValidConf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinValidDist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMustConfirmField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.chkMonitorForAutoTraining, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseForStatistics, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowInTrainingDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisplayName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceGroupName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormatting.ResumeLayout(False)
        Me.grpFormatting.PerformLayout()
        CType(Me.chkForceCapital, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceFieldFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLocatorThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLocatorThreshold.ResumeLayout(False)
        Me.grpLocatorThreshold.PerformLayout()
        CType(Me.txtMinCopyConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.grpCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCorrection.ResumeLayout(False)
        Me.grpCorrection.PerformLayout()
        CType(Me.nudValueN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceCorrectionMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteProportion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVerification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVerification.ResumeLayout(False)
        CType(Me.chkDoubleKeyingShowValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkConfirmWithoutChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optVerificationMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabOptions.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarningProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarningProvider2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
