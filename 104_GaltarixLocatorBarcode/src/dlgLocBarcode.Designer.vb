Namespace Galtarix.Locator.Barcode
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLocBarcode
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CtlLocatorRegions1 As Galtarix.Locator.ctlLocatorRegions
    Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents optBarcodeOrientation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents tabBarcodeLocator As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents chkTypeAuto As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeInt25 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeCode39 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeCode128 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeEAN8 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeEAN13 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpOrientation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TestButtons1 As TestButtons
    Friend WithEvents chkType2DPDF417 As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocBarcode))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpLength = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkResultRestrictLength = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblResultMin = New System.Windows.Forms.Label()
        Me.lblResultMax = New System.Windows.Forms.Label()
        Me.nudResultMax = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.nudResultMin = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.grpEngines = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optVotingOption = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblVotingOptions = New Infragistics.Win.Misc.UltraLabel()
        Me.lblWarning = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSelectBarcodeEngine = New Infragistics.Win.Misc.UltraLabel()
        Me.optEngines = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me._imagePreProcessingGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me._useFastBinarizationCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me._correctSkewCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpSumGrpBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblCheckSum = New Infragistics.Win.Misc.UltraLabel()
        Me.chkBarChecksum = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpOrientation = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblOrientation = New Infragistics.Win.Misc.UltraLabel()
        Me.optBarcodeOrientation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.grpType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkTypeAuto = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpTwoDBarcode = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkType2DPDF417 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkType2DAztec = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkType2DDataMatrix = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkType2DQRCode = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeMaxiCode = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpOneDBarcode = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkTypePatch = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypePostNet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeUCC128 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeUPCA = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeFullAscii = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeIntelligentMail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeIndustrial25 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeMatrix25 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeCode32 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeIATA25 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeCode93 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeCodabar = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeUPCE = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeEAN13 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeEAN8 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeCode128 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeCode39 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeInt25 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorRegions1 = New Galtarix.Locator.ctlLocatorRegions()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest()
        Me.tabBarcodeLocator = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._toolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TestButtons1 = New Galtarix.Locator.TestButtons()
        Me.imgWarning = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.grpLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLength.SuspendLayout()
        CType(Me.chkResultRestrictLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudResultMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudResultMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEngines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEngines.SuspendLayout()
        CType(Me.optVotingOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEngines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me._imagePreProcessingGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._imagePreProcessingGroupBox.SuspendLayout()
        CType(Me._useFastBinarizationCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._correctSkewCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSumGrpBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSumGrpBox.SuspendLayout()
        CType(Me.chkBarChecksum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrientation.SuspendLayout()
        CType(Me.optBarcodeOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpType.SuspendLayout()
        CType(Me.chkTypeAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTwoDBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTwoDBarcode.SuspendLayout()
        CType(Me.chkType2DPDF417, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkType2DAztec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkType2DDataMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkType2DQRCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeMaxiCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOneDBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOneDBarcode.SuspendLayout()
        CType(Me.chkTypePatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypePostNet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeUCC128, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeUPCA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeFullAscii, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeIntelligentMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeIndustrial25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeMatrix25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeCode32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeIATA25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeCode93, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeCodabar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeUPCE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeEAN13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeEAN8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeCode128, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeCode39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypeInt25, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.tabBarcodeLocator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBarcodeLocator.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.grpLength)
        Me.UltraTabPageControl5.Controls.Add(Me.grpEngines)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'grpLength
        '
        resources.ApplyResources(Me.grpLength, "grpLength")
        Me.grpLength.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpLength.Controls.Add(Me.chkResultRestrictLength)
        Me.grpLength.Controls.Add(Me.lblResultMin)
        Me.grpLength.Controls.Add(Me.lblResultMax)
        Me.grpLength.Controls.Add(Me.nudResultMax)
        Me.grpLength.Controls.Add(Me.nudResultMin)
        Me.grpLength.Name = "grpLength"
        Me.grpLength.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkResultRestrictLength
        '
        resources.ApplyResources(Me.chkResultRestrictLength, "chkResultRestrictLength")
        Me.chkResultRestrictLength.Name = "chkResultRestrictLength"
        '
        'lblResultMin
        '
        resources.ApplyResources(Me.lblResultMin, "lblResultMin")
        Me.lblResultMin.Name = "lblResultMin"
        '
        'lblResultMax
        '
        resources.ApplyResources(Me.lblResultMax, "lblResultMax")
        Me.lblResultMax.Name = "lblResultMax"
        '
        'nudResultMax
        '
        resources.ApplyResources(Me.nudResultMax, "nudResultMax")
        Me.nudResultMax.MaskInput = "nn"
        Me.nudResultMax.MaxValue = 100
        Me.nudResultMax.MinValue = 0
        Me.nudResultMax.Name = "nudResultMax"
        Me.nudResultMax.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudResultMax.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nudResultMax.Value = 10
        '
        'nudResultMin
        '
        resources.ApplyResources(Me.nudResultMin, "nudResultMin")
        Me.nudResultMin.MaskInput = "nn"
        Me.nudResultMin.MaxValue = 100
        Me.nudResultMin.MinValue = 0
        Me.nudResultMin.Name = "nudResultMin"
        Me.nudResultMin.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nudResultMin.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nudResultMin.Value = 5
        '
        'grpEngines
        '
        resources.ApplyResources(Me.grpEngines, "grpEngines")
        Me.grpEngines.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpEngines.Controls.Add(Me.imgWarning)
        Me.grpEngines.Controls.Add(Me.optVotingOption)
        Me.grpEngines.Controls.Add(Me.lblVotingOptions)
        Me.grpEngines.Controls.Add(Me.lblWarning)
        Me.grpEngines.Controls.Add(Me.lblSelectBarcodeEngine)
        Me.grpEngines.Controls.Add(Me.optEngines)
        Me.grpEngines.Name = "grpEngines"
        Me.grpEngines.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optVotingOption
        '
        resources.ApplyResources(Me.optVotingOption, "optVotingOption")
        Me.optVotingOption.BackColor = System.Drawing.Color.Transparent
        Me.optVotingOption.BackColorInternal = System.Drawing.Color.Transparent
        Me.optVotingOption.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem1.DataValue = "UseFRResult"
        resources.ApplyResources(ValueListItem1, "ValueListItem7")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem3.DataValue = "UseEBCResult"
        resources.ApplyResources(ValueListItem3, "ValueListItem6")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem4.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem4.DataValue = "UseBothResults"
        resources.ApplyResources(ValueListItem4, "ValueListItem8")
        ValueListItem4.ForceApplyResources = ""
        Me.optVotingOption.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem3, ValueListItem4})
        Me.optVotingOption.ItemSpacingVertical = 15
        Me.optVotingOption.Name = "optVotingOption"
        '
        'lblVotingOptions
        '
        resources.ApplyResources(Me.lblVotingOptions, "lblVotingOptions")
        Me.lblVotingOptions.Name = "lblVotingOptions"
        '
        'lblWarning
        '
        resources.ApplyResources(Me.lblWarning, "lblWarning")
        Me.lblWarning.Name = "lblWarning"
        '
        'lblSelectBarcodeEngine
        '
        resources.ApplyResources(Me.lblSelectBarcodeEngine, "lblSelectBarcodeEngine")
        Me.lblSelectBarcodeEngine.Name = "lblSelectBarcodeEngine"
        '
        'optEngines
        '
        resources.ApplyResources(Me.optEngines, "optEngines")
        Me.optEngines.BackColor = System.Drawing.Color.Transparent
        Me.optEngines.BackColorInternal = System.Drawing.Color.Transparent
        Me.optEngines.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem5.DataValue = "FineReader"
        resources.ApplyResources(ValueListItem5, "ValueListItem9")
        ValueListItem5.ForceApplyResources = ""
        ValueListItem6.DataValue = "EnhancedBarcode"
        resources.ApplyResources(ValueListItem6, "ValueListItem10")
        ValueListItem6.ForceApplyResources = ""
        ValueListItem7.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem7.DataValue = "Both"
        resources.ApplyResources(ValueListItem7, "ValueListItem11")
        ValueListItem7.ForceApplyResources = ""
        Me.optEngines.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7})
        Me.optEngines.ItemSpacingVertical = 15
        Me.optEngines.Name = "optEngines"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me._imagePreProcessingGroupBox)
        Me.UltraTabPageControl1.Controls.Add(Me.grpSumGrpBox)
        Me.UltraTabPageControl1.Controls.Add(Me.grpOrientation)
        Me.UltraTabPageControl1.Controls.Add(Me.grpType)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        '_imagePreProcessingGroupBox
        '
        resources.ApplyResources(Me._imagePreProcessingGroupBox, "_imagePreProcessingGroupBox")
        Me._imagePreProcessingGroupBox.BackColorInternal = System.Drawing.Color.Transparent
        Me._imagePreProcessingGroupBox.Controls.Add(Me._useFastBinarizationCheckEditor)
        Me._imagePreProcessingGroupBox.Controls.Add(Me._correctSkewCheckEditor)
        Me._imagePreProcessingGroupBox.Name = "_imagePreProcessingGroupBox"
        Me._imagePreProcessingGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        '_useFastBinarizationCheckEditor
        '
        resources.ApplyResources(Me._useFastBinarizationCheckEditor, "_useFastBinarizationCheckEditor")
        Me._useFastBinarizationCheckEditor.Name = "_useFastBinarizationCheckEditor"
        '
        '_correctSkewCheckEditor
        '
        resources.ApplyResources(Me._correctSkewCheckEditor, "_correctSkewCheckEditor")
        Me._correctSkewCheckEditor.Name = "_correctSkewCheckEditor"
        '
        'grpSumGrpBox
        '
        resources.ApplyResources(Me.grpSumGrpBox, "grpSumGrpBox")
        Me.grpSumGrpBox.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpSumGrpBox.Controls.Add(Me.lblCheckSum)
        Me.grpSumGrpBox.Controls.Add(Me.chkBarChecksum)
        Me.grpSumGrpBox.Name = "grpSumGrpBox"
        Me.grpSumGrpBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblCheckSum
        '
        resources.ApplyResources(Me.lblCheckSum, "lblCheckSum")
        Me.lblCheckSum.Name = "lblCheckSum"
        '
        'chkBarChecksum
        '
        resources.ApplyResources(Me.chkBarChecksum, "chkBarChecksum")
        Me.chkBarChecksum.Name = "chkBarChecksum"
        '
        'grpOrientation
        '
        resources.ApplyResources(Me.grpOrientation, "grpOrientation")
        Me.grpOrientation.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpOrientation.Controls.Add(Me.lblOrientation)
        Me.grpOrientation.Controls.Add(Me.optBarcodeOrientation)
        Me.grpOrientation.Name = "grpOrientation"
        Me.grpOrientation.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblOrientation
        '
        resources.ApplyResources(Me.lblOrientation, "lblOrientation")
        Me.lblOrientation.Name = "lblOrientation"
        '
        'optBarcodeOrientation
        '
        Me.optBarcodeOrientation.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem8.DataValue = "Auto detect"
        resources.ApplyResources(ValueListItem8, "ValueListItem1")
        ValueListItem8.ForceApplyResources = ""
        ValueListItem9.DataValue = "Left to right"
        resources.ApplyResources(ValueListItem9, "ValueListItem2")
        ValueListItem9.ForceApplyResources = ""
        ValueListItem10.DataValue = "Down to top"
        resources.ApplyResources(ValueListItem10, "ValueListItem3")
        ValueListItem10.ForceApplyResources = ""
        ValueListItem11.DataValue = "Right to left"
        resources.ApplyResources(ValueListItem11, "ValueListItem4")
        ValueListItem11.ForceApplyResources = ""
        ValueListItem2.DataValue = "Top to down"
        resources.ApplyResources(ValueListItem2, "ValueListItem5")
        ValueListItem2.ForceApplyResources = ""
        Me.optBarcodeOrientation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem2})
        Me.optBarcodeOrientation.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optBarcodeOrientation, "optBarcodeOrientation")
        Me.optBarcodeOrientation.Name = "optBarcodeOrientation"
        '
        'grpType
        '
        resources.ApplyResources(Me.grpType, "grpType")
        Me.grpType.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpType.Controls.Add(Me.chkTypeAuto)
        Me.grpType.Controls.Add(Me.grpTwoDBarcode)
        Me.grpType.Controls.Add(Me.grpOneDBarcode)
        Me.grpType.Name = "grpType"
        Me.grpType.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkTypeAuto
        '
        resources.ApplyResources(Me.chkTypeAuto, "chkTypeAuto")
        Me.chkTypeAuto.Name = "chkTypeAuto"
        '
        'grpTwoDBarcode
        '
        resources.ApplyResources(Me.grpTwoDBarcode, "grpTwoDBarcode")
        Me.grpTwoDBarcode.BackColorInternal = System.Drawing.SystemColors.ButtonHighlight
        Me.grpTwoDBarcode.Controls.Add(Me.chkType2DPDF417)
        Me.grpTwoDBarcode.Controls.Add(Me.chkType2DAztec)
        Me.grpTwoDBarcode.Controls.Add(Me.chkType2DDataMatrix)
        Me.grpTwoDBarcode.Controls.Add(Me.chkType2DQRCode)
        Me.grpTwoDBarcode.Controls.Add(Me.chkTypeMaxiCode)
        Me.grpTwoDBarcode.Name = "grpTwoDBarcode"
        '
        'chkType2DPDF417
        '
        resources.ApplyResources(Me.chkType2DPDF417, "chkType2DPDF417")
        Me.chkType2DPDF417.Name = "chkType2DPDF417"
        '
        'chkType2DAztec
        '
        resources.ApplyResources(Me.chkType2DAztec, "chkType2DAztec")
        Me.chkType2DAztec.Name = "chkType2DAztec"
        '
        'chkType2DDataMatrix
        '
        resources.ApplyResources(Me.chkType2DDataMatrix, "chkType2DDataMatrix")
        Me.chkType2DDataMatrix.Name = "chkType2DDataMatrix"
        '
        'chkType2DQRCode
        '
        resources.ApplyResources(Me.chkType2DQRCode, "chkType2DQRCode")
        Me.chkType2DQRCode.Name = "chkType2DQRCode"
        '
        'chkTypeMaxiCode
        '
        resources.ApplyResources(Me.chkTypeMaxiCode, "chkTypeMaxiCode")
        Me.chkTypeMaxiCode.Name = "chkTypeMaxiCode"
        '
        'grpOneDBarcode
        '
        Me.grpOneDBarcode.Controls.Add(Me.chkTypePatch)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypePostNet)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeUCC128)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeUPCA)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeFullAscii)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeIntelligentMail)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeIndustrial25)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeMatrix25)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeCode32)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeIATA25)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeCode93)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeCodabar)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeUPCE)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeEAN13)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeEAN8)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeCode128)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeCode39)
        Me.grpOneDBarcode.Controls.Add(Me.chkTypeInt25)
        resources.ApplyResources(Me.grpOneDBarcode, "grpOneDBarcode")
        Me.grpOneDBarcode.Name = "grpOneDBarcode"
        '
        'chkTypePatch
        '
        resources.ApplyResources(Me.chkTypePatch, "chkTypePatch")
        Me.chkTypePatch.Name = "chkTypePatch"
        '
        'chkTypePostNet
        '
        resources.ApplyResources(Me.chkTypePostNet, "chkTypePostNet")
        Me.chkTypePostNet.Name = "chkTypePostNet"
        '
        'chkTypeUCC128
        '
        resources.ApplyResources(Me.chkTypeUCC128, "chkTypeUCC128")
        Me.chkTypeUCC128.Name = "chkTypeUCC128"
        '
        'chkTypeUPCA
        '
        resources.ApplyResources(Me.chkTypeUPCA, "chkTypeUPCA")
        Me.chkTypeUPCA.Name = "chkTypeUPCA"
        '
        'chkTypeFullAscii
        '
        resources.ApplyResources(Me.chkTypeFullAscii, "chkTypeFullAscii")
        Me.chkTypeFullAscii.Name = "chkTypeFullAscii"
        '
        'chkTypeIntelligentMail
        '
        resources.ApplyResources(Me.chkTypeIntelligentMail, "chkTypeIntelligentMail")
        Me.chkTypeIntelligentMail.Name = "chkTypeIntelligentMail"
        '
        'chkTypeIndustrial25
        '
        resources.ApplyResources(Me.chkTypeIndustrial25, "chkTypeIndustrial25")
        Me.chkTypeIndustrial25.Name = "chkTypeIndustrial25"
        '
        'chkTypeMatrix25
        '
        resources.ApplyResources(Me.chkTypeMatrix25, "chkTypeMatrix25")
        Me.chkTypeMatrix25.Name = "chkTypeMatrix25"
        '
        'chkTypeCode32
        '
        resources.ApplyResources(Me.chkTypeCode32, "chkTypeCode32")
        Me.chkTypeCode32.Name = "chkTypeCode32"
        '
        'chkTypeIATA25
        '
        resources.ApplyResources(Me.chkTypeIATA25, "chkTypeIATA25")
        Me.chkTypeIATA25.Name = "chkTypeIATA25"
        '
        'chkTypeCode93
        '
        resources.ApplyResources(Me.chkTypeCode93, "chkTypeCode93")
        Me.chkTypeCode93.Name = "chkTypeCode93"
        '
        'chkTypeCodabar
        '
        resources.ApplyResources(Me.chkTypeCodabar, "chkTypeCodabar")
        Me.chkTypeCodabar.Name = "chkTypeCodabar"
        '
        'chkTypeUPCE
        '
        resources.ApplyResources(Me.chkTypeUPCE, "chkTypeUPCE")
        Me.chkTypeUPCE.Name = "chkTypeUPCE"
        '
        'chkTypeEAN13
        '
        resources.ApplyResources(Me.chkTypeEAN13, "chkTypeEAN13")
        Me.chkTypeEAN13.Name = "chkTypeEAN13"
        '
        'chkTypeEAN8
        '
        resources.ApplyResources(Me.chkTypeEAN8, "chkTypeEAN8")
        Me.chkTypeEAN8.Name = "chkTypeEAN8"
        '
        'chkTypeCode128
        '
        resources.ApplyResources(Me.chkTypeCode128, "chkTypeCode128")
        Me.chkTypeCode128.Name = "chkTypeCode128"
        '
        'chkTypeCode39
        '
        resources.ApplyResources(Me.chkTypeCode39, "chkTypeCode39")
        Me.chkTypeCode39.Name = "chkTypeCode39"
        '
        'chkTypeInt25
        '
        resources.ApplyResources(Me.chkTypeInt25, "chkTypeInt25")
        Me.chkTypeInt25.Name = "chkTypeInt25"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorRegions1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlLocatorRegions1
        '
        resources.ApplyResources(Me.CtlLocatorRegions1, "CtlLocatorRegions1")
        Me.CtlLocatorRegions1.BackColor = System.Drawing.Color.Transparent
        Me.CtlLocatorRegions1.Name = "CtlLocatorRegions1"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlLocatorTest1)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlLocatorTest1
        '
        resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        Me.CtlLocatorTest1.HighlightAllAlternatives = True
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'tabBarcodeLocator
        '
        resources.ApplyResources(Me.tabBarcodeLocator, "tabBarcodeLocator")
        Me.tabBarcodeLocator.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabBarcodeLocator.Controls.Add(Me.UltraTabPageControl1)
        Me.tabBarcodeLocator.Controls.Add(Me.UltraTabPageControl2)
        Me.tabBarcodeLocator.Controls.Add(Me.UltraTabPageControl3)
        Me.tabBarcodeLocator.Controls.Add(Me.UltraTabPageControl5)
        Me.tabBarcodeLocator.Name = "tabBarcodeLocator"
        Me.tabBarcodeLocator.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabBarcodeLocator.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabBarcodeLocator.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab2.Key = "General"
        UltraTab2.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab2, "UltraTab6")
        UltraTab2.ForceApplyResources = ""
        UltraTab1.Key = "Barcode"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab3.Key = "Regions"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab3, "UltraTab2")
        UltraTab3.ForceApplyResources = ""
        UltraTab4.Key = "Test Results"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab4, "UltraTab3")
        UltraTab4.ForceApplyResources = ""
        Me.tabBarcodeLocator.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1, UltraTab3, UltraTab4})
        Me.tabBarcodeLocator.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        '_toolTipManager
        '
        Me._toolTipManager.ContainingControl = Me
        Me._toolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        Me.TestButtons1.Tag = "600"
        '
        'imgWarning
        '
        Me.imgWarning.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgWarning.Image = resources.GetObject("imgWarning.Image")
        Me.imgWarning.ImageTransparentColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.imgWarning, "imgWarning")
        Me.imgWarning.Name = "imgWarning"
        '
        'dlgLocBarcode
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabBarcodeLocator)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocBarcode"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.grpLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLength.ResumeLayout(False)
        Me.grpLength.PerformLayout()
        CType(Me.chkResultRestrictLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudResultMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudResultMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEngines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEngines.ResumeLayout(False)
        CType(Me.optVotingOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEngines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me._imagePreProcessingGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me._imagePreProcessingGroupBox.ResumeLayout(False)
        Me._imagePreProcessingGroupBox.PerformLayout()
        CType(Me._useFastBinarizationCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._correctSkewCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSumGrpBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSumGrpBox.ResumeLayout(False)
        Me.grpSumGrpBox.PerformLayout()
        CType(Me.chkBarChecksum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrientation.ResumeLayout(False)
        CType(Me.optBarcodeOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpType.ResumeLayout(False)
        CType(Me.chkTypeAuto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTwoDBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTwoDBarcode.ResumeLayout(False)
        CType(Me.chkType2DPDF417, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkType2DAztec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkType2DDataMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkType2DQRCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeMaxiCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOneDBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOneDBarcode.ResumeLayout(False)
        CType(Me.chkTypePatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypePostNet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeUCC128, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeUPCA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeFullAscii, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeIntelligentMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeIndustrial25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeMatrix25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeCode32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeIATA25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeCode93, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeCodabar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeUPCE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeEAN13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeEAN8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeCode128, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeCode39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypeInt25, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.tabBarcodeLocator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBarcodeLocator.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkType2DAztec As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkType2DQRCode As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkType2DDataMatrix As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeUPCE As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeCode93 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeCodabar As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeIATA25 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeIndustrial25 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeUCC128 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypePostNet As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypePatch As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeMaxiCode As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeMatrix25 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeUPCA As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeCode32 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeFullAscii As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeIntelligentMail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBarChecksum As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpTwoDBarcode As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpOneDBarcode As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpSumGrpBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblCheckSum As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents _toolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpLength As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkResultRestrictLength As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblResultMin As System.Windows.Forms.Label
    Friend WithEvents lblResultMax As System.Windows.Forms.Label
    Friend WithEvents nudResultMax As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents nudResultMin As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents _imagePreProcessingGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents _useFastBinarizationCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents _correctSkewCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblOrientation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpEngines As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblSelectBarcodeEngine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optEngines As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblWarning As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optVotingOption As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblVotingOptions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgWarning As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
End Namespace
