Partial Class dlgZoneSettings
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgZoneSettings))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpRotation = New Infragistics.Win.Misc.UltraGroupBox
        Me.optRotation = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grpBORs = New Infragistics.Win.Misc.UltraGroupBox
        Me.btnBORClear = New Infragistics.Win.Misc.UltraButton
        Me.btnBORAdd = New Infragistics.Win.Misc.UltraButton
        Me.btnBORDelete = New Infragistics.Win.Misc.UltraButton
        Me.GridBOR_Panel = New System.Windows.Forms.Panel
        Me.GridBOR = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.lblBOR = New System.Windows.Forms.Label
        Me.grpDynZoneAdj = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkABFBottom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkABFRight = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkABFTop = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkABFLeft = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkABFTest = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpGeneral = New Infragistics.Win.Misc.UltraGroupBox
        Me.nudTop = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.nudWidth = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.nudHeight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.nudLeft = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblWidth = New System.Windows.Forms.Label
        Me.lblTop = New System.Windows.Forms.Label
        Me.lblLeft = New System.Windows.Forms.Label
        Me.lblPage = New System.Windows.Forms.Label
        Me.lblHeight = New System.Windows.Forms.Label
        Me.cmbPage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblUnit1 = New System.Windows.Forms.Label
        Me.lblUnit2 = New System.Windows.Forms.Label
        Me.lblUnit3 = New System.Windows.Forms.Label
        Me.lblUnit4 = New System.Windows.Forms.Label
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpBR = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkIPPTest = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnCleanupProfiles = New Infragistics.Win.Misc.UltraButton
        Me.btnCopyCleanupProfile = New Infragistics.Win.Misc.UltraButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnEditCleanupProfile = New Infragistics.Win.Misc.UltraButton
        Me.cmbCleanupProfiles = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.chkBREnable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkBRTest = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblBRStatus = New System.Windows.Forms.Label
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlAnchorMapping = New Global.Galtarix.Locator.AdvZone.ctlAnchorMapping
        Me.Viewer = New Galtarix.Memphis.Viewer.AxMpsViewer
        Me.lblImage = New System.Windows.Forms.Label
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.tbName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblName = New System.Windows.Forms.Label
        Me.grpRecognitionTest = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbTest = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnTest11 = New Infragistics.Win.Misc.UltraButton
        Me.grpRecog = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkUsePDFTextIfAvailable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.btnRecogProfiles = New Infragistics.Win.Misc.UltraButton
        Me.btnEditRecogProfile = New Infragistics.Win.Misc.UltraButton
        Me.cmbRecogProfiles = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblGroup = New System.Windows.Forms.Label
        Me.tabLocZone = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.btnSwitchLayout = New Infragistics.Win.Misc.UltraButton
        Me.btnTest = New Infragistics.Win.Misc.UltraButton
        Me.btnClose = New Infragistics.Win.Misc.UltraButton
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.epZoneName = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.grpRotation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRotation.SuspendLayout()
        CType(Me.optRotation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBORs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBORs.SuspendLayout()
        Me.GridBOR_Panel.SuspendLayout()
        CType(Me.GridBOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDynZoneAdj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDynZoneAdj.SuspendLayout()
        CType(Me.chkABFBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkABFRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkABFTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkABFLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkABFTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGeneral.SuspendLayout()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl7.SuspendLayout()
        CType(Me.grpBR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBR.SuspendLayout()
        CType(Me.chkIPPTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCleanupProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBREnable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBRTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottom.SuspendLayout()
        CType(Me.tbName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRecognitionTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRecognitionTest.SuspendLayout()
        CType(Me.tbTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRecog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRecog.SuspendLayout()
        CType(Me.chkUsePDFTextIfAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRecogProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabLocZone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocZone.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epZoneName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Controls.Add(Me.grpRotation)
        Me.UltraTabPageControl1.Controls.Add(Me.grpBORs)
        Me.UltraTabPageControl1.Controls.Add(Me.grpDynZoneAdj)
        Me.UltraTabPageControl1.Controls.Add(Me.grpGeneral)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'grpRotation
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.BackColor2 = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        Me.grpRotation.Appearance = Appearance8
        Me.grpRotation.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpRotation.Controls.Add(Me.optRotation)
        resources.ApplyResources(Me.grpRotation, "grpRotation")
        Me.grpRotation.Name = "grpRotation"
        Me.ToolTip.SetToolTip(Me.grpRotation, resources.GetString("grpRotation.ToolTip"))
        Me.grpRotation.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optRotation
        '
        Me.optRotation.BackColor = System.Drawing.Color.Transparent
        Me.optRotation.BackColorInternal = System.Drawing.Color.Transparent
        Me.optRotation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Appearance18.BackColor2 = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        Me.optRotation.ItemAppearance = Appearance18
        ValueListItem1.DataValue = 0
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = 90
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = 180
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem4.DataValue = 270
        resources.ApplyResources(ValueListItem4, "ValueListItem4")
        ValueListItem4.ForceApplyResources = ""
        Me.optRotation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optRotation.ItemSpacingVertical = 16
        resources.ApplyResources(Me.optRotation, "optRotation")
        Me.optRotation.Name = "optRotation"
        Me.optRotation.TextIndentation = 4
        '
        'grpBORs
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        Me.grpBORs.Appearance = Appearance15
        Me.grpBORs.Controls.Add(Me.btnBORClear)
        Me.grpBORs.Controls.Add(Me.btnBORAdd)
        Me.grpBORs.Controls.Add(Me.btnBORDelete)
        Me.grpBORs.Controls.Add(Me.GridBOR_Panel)
        Me.grpBORs.Controls.Add(Me.lblBOR)
        resources.ApplyResources(Me.grpBORs, "grpBORs")
        Me.grpBORs.Name = "grpBORs"
        Me.grpBORs.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnBORClear
        '
        resources.ApplyResources(Me.btnBORClear, "btnBORClear")
        Appearance17.Image = resources.GetObject("Appearance17.Image")
        resources.ApplyResources(Appearance17, "Appearance17")
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        Appearance17.ForceApplyResources = "|FontData"
        Me.btnBORClear.Appearance = Appearance17
        Me.btnBORClear.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnBORClear.Name = "btnBORClear"
        '
        'btnBORAdd
        '
        resources.ApplyResources(Me.btnBORAdd, "btnBORAdd")
        Appearance11.Image = resources.GetObject("Appearance11.Image")
        resources.ApplyResources(Appearance11, "Appearance11")
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        Appearance11.ForceApplyResources = "|FontData"
        Me.btnBORAdd.Appearance = Appearance11
        Me.btnBORAdd.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnBORAdd.Name = "btnBORAdd"
        '
        'btnBORDelete
        '
        resources.ApplyResources(Me.btnBORDelete, "btnBORDelete")
        Appearance12.Image = resources.GetObject("Appearance12.Image")
        resources.ApplyResources(Appearance12, "Appearance12")
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        Appearance12.ForceApplyResources = "|FontData"
        Me.btnBORDelete.Appearance = Appearance12
        Me.btnBORDelete.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnBORDelete.Name = "btnBORDelete"
        '
        'GridBOR_Panel
        '
        resources.ApplyResources(Me.GridBOR_Panel, "GridBOR_Panel")
        Me.GridBOR_Panel.Controls.Add(Me.GridBOR)
        Me.GridBOR_Panel.Name = "GridBOR_Panel"
        '
        'GridBOR
        '
        resources.ApplyResources(Me.GridBOR, "GridBOR")
        Me.GridBOR.Name = "GridBOR"
        Me.GridBOR.OcxState = CType(resources.GetObject("GridBOR.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblBOR
        '
        Me.lblBOR.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBOR, "lblBOR")
        Me.lblBOR.Name = "lblBOR"
        '
        'grpDynZoneAdj
        '
        Appearance14.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        Me.grpDynZoneAdj.Appearance = Appearance14
        Me.grpDynZoneAdj.Controls.Add(Me.chkABFBottom)
        Me.grpDynZoneAdj.Controls.Add(Me.chkABFRight)
        Me.grpDynZoneAdj.Controls.Add(Me.chkABFTop)
        Me.grpDynZoneAdj.Controls.Add(Me.chkABFLeft)
        Me.grpDynZoneAdj.Controls.Add(Me.chkABFTest)
        resources.ApplyResources(Me.grpDynZoneAdj, "grpDynZoneAdj")
        Me.grpDynZoneAdj.Name = "grpDynZoneAdj"
        Me.grpDynZoneAdj.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkABFBottom
        '
        Me.chkABFBottom.BackColor = System.Drawing.Color.Transparent
        Me.chkABFBottom.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkABFBottom, "chkABFBottom")
        Me.chkABFBottom.Name = "chkABFBottom"
        '
        'chkABFRight
        '
        Me.chkABFRight.BackColor = System.Drawing.Color.Transparent
        Me.chkABFRight.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkABFRight, "chkABFRight")
        Me.chkABFRight.Name = "chkABFRight"
        '
        'chkABFTop
        '
        Me.chkABFTop.BackColor = System.Drawing.Color.Transparent
        Me.chkABFTop.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkABFTop, "chkABFTop")
        Me.chkABFTop.Name = "chkABFTop"
        '
        'chkABFLeft
        '
        Me.chkABFLeft.BackColor = System.Drawing.Color.Transparent
        Me.chkABFLeft.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkABFLeft, "chkABFLeft")
        Me.chkABFLeft.Name = "chkABFLeft"
        '
        'chkABFTest
        '
        Appearance16.Image = resources.GetObject("Appearance16.Image")
        resources.ApplyResources(Appearance16, "Appearance16")
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        Appearance16.ForceApplyResources = "|FontData"
        Me.chkABFTest.Appearance = Appearance16
        Me.chkABFTest.BackColor = System.Drawing.Color.Transparent
        Me.chkABFTest.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkABFTest, "chkABFTest")
        Me.chkABFTest.Name = "chkABFTest"
        Me.chkABFTest.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'grpGeneral
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.Image = resources.GetObject("Appearance7.Image")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        Me.grpGeneral.Appearance = Appearance7
        Me.grpGeneral.Controls.Add(Me.nudTop)
        Me.grpGeneral.Controls.Add(Me.nudWidth)
        Me.grpGeneral.Controls.Add(Me.nudHeight)
        Me.grpGeneral.Controls.Add(Me.nudLeft)
        Me.grpGeneral.Controls.Add(Me.lblWidth)
        Me.grpGeneral.Controls.Add(Me.lblTop)
        Me.grpGeneral.Controls.Add(Me.lblLeft)
        Me.grpGeneral.Controls.Add(Me.lblPage)
        Me.grpGeneral.Controls.Add(Me.lblHeight)
        Me.grpGeneral.Controls.Add(Me.cmbPage)
        Me.grpGeneral.Controls.Add(Me.lblUnit1)
        Me.grpGeneral.Controls.Add(Me.lblUnit2)
        Me.grpGeneral.Controls.Add(Me.lblUnit3)
        Me.grpGeneral.Controls.Add(Me.lblUnit4)
        resources.ApplyResources(Me.grpGeneral, "grpGeneral")
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'nudTop
        '
        resources.ApplyResources(Me.nudTop, "nudTop")
        Me.nudTop.MaskInput = "nnnn.n"
        Me.nudTop.MaxValue = 10000
        Me.nudTop.MinValue = 0
        Me.nudTop.Name = "nudTop"
        Me.nudTop.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.nudTop.PromptChar = " "c
        Me.nudTop.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        '
        'nudWidth
        '
        resources.ApplyResources(Me.nudWidth, "nudWidth")
        Me.nudWidth.MaskInput = "nnnn.n"
        Me.nudWidth.MaxValue = 10000
        Me.nudWidth.MinValue = 0
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.nudWidth.PromptChar = " "c
        Me.nudWidth.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        '
        'nudHeight
        '
        resources.ApplyResources(Me.nudHeight, "nudHeight")
        Me.nudHeight.MaskInput = "nnnn.n"
        Me.nudHeight.MaxValue = 10000
        Me.nudHeight.MinValue = 0
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.nudHeight.PromptChar = " "c
        Me.nudHeight.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        '
        'nudLeft
        '
        resources.ApplyResources(Me.nudLeft, "nudLeft")
        Me.nudLeft.MaskInput = "nnnn.n"
        Me.nudLeft.MaxValue = 10000
        Me.nudLeft.MinValue = 0
        Me.nudLeft.Name = "nudLeft"
        Me.nudLeft.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.nudLeft.PromptChar = " "c
        Me.nudLeft.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        '
        'lblWidth
        '
        Me.lblWidth.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblWidth, "lblWidth")
        Me.lblWidth.Name = "lblWidth"
        '
        'lblTop
        '
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTop, "lblTop")
        Me.lblTop.Name = "lblTop"
        '
        'lblLeft
        '
        Me.lblLeft.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.Name = "lblLeft"
        '
        'lblPage
        '
        Me.lblPage.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPage, "lblPage")
        Me.lblPage.Name = "lblPage"
        '
        'lblHeight
        '
        Me.lblHeight.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHeight, "lblHeight")
        Me.lblHeight.Name = "lblHeight"
        '
        'cmbPage
        '
        Me.cmbPage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbPage, "cmbPage")
        Me.cmbPage.MaxLength = 0
        Me.cmbPage.Name = "cmbPage"
        '
        'lblUnit1
        '
        Me.lblUnit1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit1, "lblUnit1")
        Me.lblUnit1.Name = "lblUnit1"
        '
        'lblUnit2
        '
        Me.lblUnit2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit2, "lblUnit2")
        Me.lblUnit2.Name = "lblUnit2"
        '
        'lblUnit3
        '
        Me.lblUnit3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit3, "lblUnit3")
        Me.lblUnit3.Name = "lblUnit3"
        '
        'lblUnit4
        '
        Me.lblUnit4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnit4, "lblUnit4")
        Me.lblUnit4.Name = "lblUnit4"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.grpBR)
        resources.ApplyResources(Me.UltraTabPageControl7, "UltraTabPageControl7")
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        '
        'grpBR
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.grpBR.Appearance = Appearance6
        Me.grpBR.Controls.Add(Me.chkIPPTest)
        Me.grpBR.Controls.Add(Me.btnCleanupProfiles)
        Me.grpBR.Controls.Add(Me.btnCopyCleanupProfile)
        Me.grpBR.Controls.Add(Me.Label2)
        Me.grpBR.Controls.Add(Me.btnEditCleanupProfile)
        Me.grpBR.Controls.Add(Me.cmbCleanupProfiles)
        Me.grpBR.Controls.Add(Me.chkBREnable)
        Me.grpBR.Controls.Add(Me.chkBRTest)
        Me.grpBR.Controls.Add(Me.Label1)
        Me.grpBR.Controls.Add(Me.lblBRStatus)
        resources.ApplyResources(Me.grpBR, "grpBR")
        Me.grpBR.Name = "grpBR"
        Me.grpBR.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkIPPTest
        '
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        Me.chkIPPTest.Appearance = Appearance5
        Me.chkIPPTest.BackColor = System.Drawing.Color.Transparent
        Me.chkIPPTest.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkIPPTest, "chkIPPTest")
        Me.chkIPPTest.Name = "chkIPPTest"
        Me.chkIPPTest.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'btnCleanupProfiles
        '
        Me.btnCleanupProfiles.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnCleanupProfiles, "btnCleanupProfiles")
        Me.btnCleanupProfiles.Name = "btnCleanupProfiles"
        '
        'btnCopyCleanupProfile
        '
        Me.btnCopyCleanupProfile.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnCopyCleanupProfile, "btnCopyCleanupProfile")
        Me.btnCopyCleanupProfile.Name = "btnCopyCleanupProfile"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Name = "Label2"
        '
        'btnEditCleanupProfile
        '
        Appearance10.Image = resources.GetObject("Appearance10.Image")
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        Me.btnEditCleanupProfile.Appearance = Appearance10
        Me.btnEditCleanupProfile.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnEditCleanupProfile, "btnEditCleanupProfile")
        Me.btnEditCleanupProfile.Name = "btnEditCleanupProfile"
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
        'chkBREnable
        '
        Me.chkBREnable.BackColor = System.Drawing.Color.Transparent
        Me.chkBREnable.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkBREnable, "chkBREnable")
        Me.chkBREnable.Name = "chkBREnable"
        '
        'chkBRTest
        '
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.chkBRTest.Appearance = Appearance4
        Me.chkBRTest.BackColor = System.Drawing.Color.Transparent
        Me.chkBRTest.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkBRTest, "chkBRTest")
        Me.chkBRTest.Name = "chkBRTest"
        Me.chkBRTest.Style = Infragistics.Win.EditCheckStyle.CheckBox
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Name = "Label1"
        '
        'lblBRStatus
        '
        Me.lblBRStatus.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBRStatus, "lblBRStatus")
        Me.lblBRStatus.Name = "lblBRStatus"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.CtlAnchorMapping)
        resources.ApplyResources(Me.UltraTabPageControl12, "UltraTabPageControl12")
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        '
        'CtlAnchorMapping
        '
        Me.CtlAnchorMapping.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlAnchorMapping, "CtlAnchorMapping")
        Me.CtlAnchorMapping.Name = "CtlAnchorMapping"
        '
        'Viewer
        '
        resources.ApplyResources(Me.Viewer, "Viewer")
        Me.Viewer.Name = "Viewer"
        Me.Viewer.OcxState = CType(resources.GetObject("Viewer.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblImage
        '
        Me.lblImage.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblImage, "lblImage")
        Me.lblImage.Name = "lblImage"
        '
        'PanelBottom
        '
        resources.ApplyResources(Me.PanelBottom, "PanelBottom")
        Me.PanelBottom.Controls.Add(Me.tbName)
        Me.PanelBottom.Controls.Add(Me.lblName)
        Me.PanelBottom.Controls.Add(Me.grpRecognitionTest)
        Me.PanelBottom.Controls.Add(Me.grpRecog)
        Me.PanelBottom.Controls.Add(Me.tabLocZone)
        Me.PanelBottom.Name = "PanelBottom"
        '
        'tbName
        '
        resources.ApplyResources(Me.tbName, "tbName")
        Me.tbName.Name = "tbName"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'grpRecognitionTest
        '
        Me.grpRecognitionTest.Controls.Add(Me.tbTest)
        Me.grpRecognitionTest.Controls.Add(Me.btnTest11)
        resources.ApplyResources(Me.grpRecognitionTest, "grpRecognitionTest")
        Me.grpRecognitionTest.Name = "grpRecognitionTest"
        Me.grpRecognitionTest.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbTest
        '
        resources.ApplyResources(Me.tbTest, "tbTest")
        Me.tbTest.Name = "tbTest"
        Me.tbTest.ReadOnly = True
        '
        'btnTest11
        '
        resources.ApplyResources(Me.btnTest11, "btnTest11")
        Appearance13.Image = resources.GetObject("Appearance13.Image")
        resources.ApplyResources(Appearance13, "Appearance13")
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        Appearance13.ForceApplyResources = "|FontData"
        Me.btnTest11.Appearance = Appearance13
        Me.btnTest11.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnTest11.Name = "btnTest11"
        '
        'grpRecog
        '
        Me.grpRecog.Controls.Add(Me.chkUsePDFTextIfAvailable)
        Me.grpRecog.Controls.Add(Me.btnRecogProfiles)
        Me.grpRecog.Controls.Add(Me.btnEditRecogProfile)
        Me.grpRecog.Controls.Add(Me.cmbRecogProfiles)
        Me.grpRecog.Controls.Add(Me.lblGroup)
        resources.ApplyResources(Me.grpRecog, "grpRecog")
        Me.grpRecog.Name = "grpRecog"
        Me.grpRecog.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkUsePDFTextIfAvailable
        '
        Me.chkUsePDFTextIfAvailable.BackColor = System.Drawing.Color.Transparent
        Me.chkUsePDFTextIfAvailable.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUsePDFTextIfAvailable, "chkUsePDFTextIfAvailable")
        Me.chkUsePDFTextIfAvailable.Name = "chkUsePDFTextIfAvailable"
        '
        'btnRecogProfiles
        '
        Me.btnRecogProfiles.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnRecogProfiles, "btnRecogProfiles")
        Me.btnRecogProfiles.Name = "btnRecogProfiles"
        '
        'btnEditRecogProfile
        '
        Appearance9.Image = resources.GetObject("Appearance9.Image")
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.btnEditRecogProfile.Appearance = Appearance9
        Me.btnEditRecogProfile.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnEditRecogProfile, "btnEditRecogProfile")
        Me.btnEditRecogProfile.Name = "btnEditRecogProfile"
        '
        'cmbRecogProfiles
        '
        Me.cmbRecogProfiles.DropDownListWidth = -1
        Me.cmbRecogProfiles.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbRecogProfiles, "cmbRecogProfiles")
        Me.cmbRecogProfiles.MaxLength = 0
        Me.cmbRecogProfiles.Name = "cmbRecogProfiles"
        Me.cmbRecogProfiles.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        '
        'lblGroup
        '
        Me.lblGroup.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblGroup, "lblGroup")
        Me.lblGroup.Name = "lblGroup"
        '
        'tabLocZone
        '
        resources.ApplyResources(Me.tabLocZone, "tabLocZone")
        Me.tabLocZone.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl1)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl7)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl12)
        Me.tabLocZone.Name = "tabLocZone"
        Me.tabLocZone.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocZone.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabLocZone.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        Me.tabLocZone.TabPageMargins.Bottom = 0
        Me.tabLocZone.TabPageMargins.Left = 0
        Me.tabLocZone.TabPageMargins.Right = 0
        Me.tabLocZone.TabPageMargins.Top = 0
        UltraTab8.Key = "General"
        UltraTab8.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab8, "UltraTab8")
        UltraTab8.ForceApplyResources = ""
        UltraTab1.TabPage = Me.UltraTabPageControl7
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab6.TabPage = Me.UltraTabPageControl12
        resources.ApplyResources(UltraTab6, "UltraTab6")
        UltraTab6.ForceApplyResources = ""
        Me.tabLocZone.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab8, UltraTab1, UltraTab6})
        Me.tabLocZone.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'PanelTop
        '
        resources.ApplyResources(Me.PanelTop, "PanelTop")
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTop.Controls.Add(Me.lblImage)
        Me.PanelTop.Controls.Add(Me.Viewer)
        Me.PanelTop.Name = "PanelTop"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnHelp.Appearance = Appearance3
        Me.btnHelp.Name = "btnHelp"
        '
        'btnSwitchLayout
        '
        resources.ApplyResources(Me.btnSwitchLayout, "btnSwitchLayout")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.btnSwitchLayout.Appearance = Appearance2
        Me.btnSwitchLayout.Name = "btnSwitchLayout"
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.btnTest.Appearance = Appearance1
        Me.btnTest.Name = "btnTest"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'epZoneName
        '
        Me.epZoneName.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epZoneName.ContainerControl = Me
        resources.ApplyResources(Me.epZoneName, "epZoneName")
        '
        'dlgZoneSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnSwitchLayout)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelBottom)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgZoneSettings"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.grpRotation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRotation.ResumeLayout(False)
        CType(Me.optRotation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBORs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBORs.ResumeLayout(False)
        Me.GridBOR_Panel.ResumeLayout(False)
        CType(Me.GridBOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDynZoneAdj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDynZoneAdj.ResumeLayout(False)
        CType(Me.chkABFBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkABFRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkABFTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkABFLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkABFTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneral.ResumeLayout(False)
        Me.grpGeneral.PerformLayout()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        CType(Me.grpBR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBR.ResumeLayout(False)
        Me.grpBR.PerformLayout()
        CType(Me.chkIPPTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCleanupProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBREnable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBRTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        CType(Me.tbName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRecognitionTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRecognitionTest.ResumeLayout(False)
        Me.grpRecognitionTest.PerformLayout()
        CType(Me.tbTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRecog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRecog.ResumeLayout(False)
        Me.grpRecog.PerformLayout()
        CType(Me.chkUsePDFTextIfAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRecogProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabLocZone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocZone.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epZoneName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
