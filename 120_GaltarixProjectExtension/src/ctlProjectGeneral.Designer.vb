Partial Class ctlProjectGeneral
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblAutoRotation As System.Windows.Forms.Label
    Friend WithEvents chkOCR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkLayout As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpRotation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpFoldering As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkFoldering As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlProjectGeneral))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources_UltraToolTip1 As String = resources.GetString("chkUseRichLayout.UltraToolTip")
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources_UltraToolTip1, Infragistics.Win.ToolTipImage.[Default], "Use defined form layout", Infragistics.Win.DefaultableBoolean.[Default])
        Dim _Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1Appearance2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.lblAutoRotation = New System.Windows.Forms.Label()
        Me.chkOCR = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkLayout = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpRotation = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optRotationOnDisk = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblRotationOnDisk = New System.Windows.Forms.Label()
        Me.tbNoiseSensitivity = New Galtarix.Shared.TrackBar()
        Me.tbContrastSensitivity = New Galtarix.Shared.TrackBar()
        Me.grpFoldering = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkFoldering = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpOnlineLearning = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbEnableOL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnOLBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.btnOLAdvanced = New Infragistics.Win.Misc.UltraButton()
        Me.txtOLPath = New System.Windows.Forms.TextBox()
        Me.lblOLRoot = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.grpWebModules = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkHandleThumbnailsInFileSystem = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkHandleImagesBitonalForWeb = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkWebBasedVerification = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseRichLayout = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkWebBasedValidation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkWebBasedCorrection = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtNoiseSensitivity = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblNoiseSensitivity = New System.Windows.Forms.Label()
        Me.txtContrastSensitivity = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblContrastSensitivity = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpReporting = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optGroupValue = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.chkUseReportingGroupValue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpMonitoring = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkTrackFieldProperties = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpScripting = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkAutoExportScript = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.chkOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRotation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRotation.SuspendLayout()
        CType(Me.optRotationOnDisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFoldering, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFoldering.SuspendLayout()
        CType(Me.chkFoldering, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOnlineLearning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOnlineLearning.SuspendLayout()
        CType(Me.cbEnableOL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWebModules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWebModules.SuspendLayout()
        CType(Me.chkHandleThumbnailsInFileSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHandleImagesBitonalForWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWebBasedVerification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseRichLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWebBasedValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWebBasedCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.txtNoiseSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContrastSensitivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpReporting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReporting.SuspendLayout()
        CType(Me.optGroupValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseReportingGroupValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMonitoring.SuspendLayout()
        CType(Me.chkTrackFieldProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpScripting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScripting.SuspendLayout()
        CType(Me.chkAutoExportScript, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAutoRotation
        '
        resources.ApplyResources(Me.lblAutoRotation, "lblAutoRotation")
        Me.lblAutoRotation.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoRotation.Name = "lblAutoRotation"
        '
        'chkOCR
        '
        Me.chkOCR.BackColor = System.Drawing.Color.Transparent
        Me.chkOCR.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkOCR.Checked = True
        Me.chkOCR.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkOCR, "chkOCR")
        Me.chkOCR.Name = "chkOCR"
        '
        'chkLayout
        '
        Me.chkLayout.BackColor = System.Drawing.Color.Transparent
        Me.chkLayout.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkLayout.Checked = True
        Me.chkLayout.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkLayout, "chkLayout")
        Me.chkLayout.Name = "chkLayout"
        '
        'grpRotation
        '
        Me.grpRotation.Controls.Add(Me.optRotationOnDisk)
        Me.grpRotation.Controls.Add(Me.lblRotationOnDisk)
        Me.grpRotation.Controls.Add(Me.lblAutoRotation)
        Me.grpRotation.Controls.Add(Me.chkLayout)
        Me.grpRotation.Controls.Add(Me.chkOCR)
        resources.ApplyResources(Me.grpRotation, "grpRotation")
        Me.grpRotation.Name = "grpRotation"
        Me.grpRotation.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optRotationOnDisk
        '
        Me.optRotationOnDisk.BackColor = System.Drawing.Color.Transparent
        Me.optRotationOnDisk.BackColorInternal = System.Drawing.Color.Transparent
        Me.optRotationOnDisk.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem1, "ValueListItem3")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem2, "ValueListItem4")
        ValueListItem2.ForceApplyResources = ""
        Me.optRotationOnDisk.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optRotationOnDisk.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optRotationOnDisk, "optRotationOnDisk")
        Me.optRotationOnDisk.Name = "optRotationOnDisk"
        Me.optRotationOnDisk.TextIndentation = 4
        '
        'lblRotationOnDisk
        '
        resources.ApplyResources(Me.lblRotationOnDisk, "lblRotationOnDisk")
        Me.lblRotationOnDisk.BackColor = System.Drawing.Color.Transparent
        Me.lblRotationOnDisk.Name = "lblRotationOnDisk"
        '
        'grpFoldering
        '
        resources.ApplyResources(Me.grpFoldering, "grpFoldering")
        Me.grpFoldering.Controls.Add(Me.chkFoldering)
        Me.grpFoldering.Name = "grpFoldering"
        Me.grpFoldering.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkFoldering
        '
        Me.chkFoldering.BackColor = System.Drawing.Color.Transparent
        Me.chkFoldering.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkFoldering, "chkFoldering")
        Me.chkFoldering.Name = "chkFoldering"
        '
        'grpOnlineLearning
        '
        resources.ApplyResources(Me.grpOnlineLearning, "grpOnlineLearning")
        Me.grpOnlineLearning.Controls.Add(Me.cbEnableOL)
        Me.grpOnlineLearning.Controls.Add(Me.btnOLBrowse)
        Me.grpOnlineLearning.Controls.Add(Me.btnOLAdvanced)
        Me.grpOnlineLearning.Controls.Add(Me.txtOLPath)
        Me.grpOnlineLearning.Controls.Add(Me.lblOLRoot)
        Me.grpOnlineLearning.Name = "grpOnlineLearning"
        Me.grpOnlineLearning.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cbEnableOL
        '
        resources.ApplyResources(Me.cbEnableOL, "cbEnableOL")
        Me.cbEnableOL.BackColor = System.Drawing.Color.Transparent
        Me.cbEnableOL.BackColorInternal = System.Drawing.Color.Transparent
        Me.cbEnableOL.Name = "cbEnableOL"
        '
        'btnOLBrowse
        '
        resources.ApplyResources(Me.btnOLBrowse, "btnOLBrowse")
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.FolderDirectoryOpen_256_16
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.btnOLBrowse.Appearance = Appearance4
        Me.btnOLBrowse.Name = "btnOLBrowse"
        '
        'btnOLAdvanced
        '
        resources.ApplyResources(Me.btnOLAdvanced, "btnOLAdvanced")
        Appearance1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnOLAdvanced.Appearance = Appearance1
        Me.btnOLAdvanced.Name = "btnOLAdvanced"
        '
        'txtOLPath
        '
        resources.ApplyResources(Me.txtOLPath, "txtOLPath")
        Me.txtOLPath.Name = "txtOLPath"
        '
        'lblOLRoot
        '
        Me.lblOLRoot.BackColor = System.Drawing.Color.Transparent
        Me.lblOLRoot.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblOLRoot, "lblOLRoot")
        Me.lblOLRoot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOLRoot.Name = "lblOLRoot"
        '
        'grpWebModules
        '
        Me.grpWebModules.Controls.Add(Me.chkHandleThumbnailsInFileSystem)
        Me.grpWebModules.Controls.Add(Me.chkHandleImagesBitonalForWeb)
        Me.grpWebModules.Controls.Add(Me.chkWebBasedVerification)
        Me.grpWebModules.Controls.Add(Me.chkUseRichLayout)
        Me.grpWebModules.Controls.Add(Me.chkWebBasedValidation)
        Me.grpWebModules.Controls.Add(Me.chkWebBasedCorrection)
        resources.ApplyResources(Me.grpWebModules, "grpWebModules")
        Me.grpWebModules.Name = "grpWebModules"
        Me.grpWebModules.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkHandleThumbnailsInFileSystem
        '
        Me.chkHandleThumbnailsInFileSystem.BackColor = System.Drawing.Color.Transparent
        Me.chkHandleThumbnailsInFileSystem.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkHandleThumbnailsInFileSystem, "chkHandleThumbnailsInFileSystem")
        Me.chkHandleThumbnailsInFileSystem.Name = "chkHandleThumbnailsInFileSystem"
        '
        'chkHandleImagesBitonalForWeb
        '
        Me.chkHandleImagesBitonalForWeb.BackColor = System.Drawing.Color.Transparent
        Me.chkHandleImagesBitonalForWeb.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkHandleImagesBitonalForWeb, "chkHandleImagesBitonalForWeb")
        Me.chkHandleImagesBitonalForWeb.Name = "chkHandleImagesBitonalForWeb"
        '
        'chkWebBasedVerification
        '
        Me.chkWebBasedVerification.BackColor = System.Drawing.Color.Transparent
        Me.chkWebBasedVerification.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkWebBasedVerification, "chkWebBasedVerification")
        Me.chkWebBasedVerification.Name = "chkWebBasedVerification"
        '
        'chkUseRichLayout
        '
        Me.chkUseRichLayout.BackColor = System.Drawing.Color.Transparent
        Me.chkUseRichLayout.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseRichLayout.Checked = True
        Me.chkUseRichLayout.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkUseRichLayout, "chkUseRichLayout")
        Me.chkUseRichLayout.Name = "chkUseRichLayout"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseRichLayout, UltraToolTipInfo1)
        '
        'chkWebBasedValidation
        '
        Me.chkWebBasedValidation.BackColor = System.Drawing.Color.Transparent
        Me.chkWebBasedValidation.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkWebBasedValidation, "chkWebBasedValidation")
        Me.chkWebBasedValidation.Name = "chkWebBasedValidation"
        '
        'chkWebBasedCorrection
        '
        Me.chkWebBasedCorrection.BackColor = System.Drawing.Color.Transparent
        Me.chkWebBasedCorrection.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkWebBasedCorrection, "chkWebBasedCorrection")
        Me.chkWebBasedCorrection.Name = "chkWebBasedCorrection"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.txtNoiseSensitivity)
        Me.UltraGroupBox1.Controls.Add(Me.lblNoiseSensitivity)
        Me.UltraGroupBox1.Controls.Add(Me.txtContrastSensitivity)
        Me.UltraGroupBox1.Controls.Add(Me.lblContrastSensitivity)
        Me.UltraGroupBox1.Controls.Add(Me.tbNoiseSensitivity)
        Me.UltraGroupBox1.Controls.Add(Me.tbContrastSensitivity)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtNoiseSensitivity
        '
        resources.ApplyResources(Me.txtNoiseSensitivity, "txtNoiseSensitivity")
        Me.txtNoiseSensitivity.MaxLength = 8
        Me.txtNoiseSensitivity.Name = "txtNoiseSensitivity"
        '
        'lblNoiseSensitivity
        '
        Me.lblNoiseSensitivity.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblNoiseSensitivity, "lblNoiseSensitivity")
        Me.lblNoiseSensitivity.Name = "lblNoiseSensitivity"
        '
        'tbNoiseSensitivity
        '
        Me.tbNoiseSensitivity.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbNoiseSensitivity, "tbNoiseSensitivity")
        Me.tbNoiseSensitivity.LargeChange = 1
        Me.tbNoiseSensitivity.Maximum = 5
        Me.tbNoiseSensitivity.Minimum = 1
        Me.tbNoiseSensitivity.Name = "tbNoiseSensitivity"
        Me.tbNoiseSensitivity.Value = 1
        '
        'txtContrastSensitivity
        '
        resources.ApplyResources(Me.txtContrastSensitivity, "txtContrastSensitivity")
        Me.txtContrastSensitivity.MaxLength = 8
        Me.txtContrastSensitivity.Name = "txtContrastSensitivity"
        '
        'lblContrastSensitivity
        '
        Me.lblContrastSensitivity.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblContrastSensitivity, "lblContrastSensitivity")
        Me.lblContrastSensitivity.Name = "lblContrastSensitivity"
        '
        'tbContrastSensitivity
        '
        Me.tbContrastSensitivity.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbContrastSensitivity, "tbContrastSensitivity")
        Me.tbContrastSensitivity.LargeChange = 1
        Me.tbContrastSensitivity.Maximum = 5
        Me.tbContrastSensitivity.Minimum = 1
        Me.tbContrastSensitivity.Name = "tbContrastSensitivity"
        Me.tbContrastSensitivity.Value = 1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'grpReporting
        '
        resources.ApplyResources(Me.grpReporting, "grpReporting")
        Me.grpReporting.Controls.Add(Me.optGroupValue)
        Me.grpReporting.Controls.Add(Me.chkUseReportingGroupValue)
        Me.grpReporting.Name = "grpReporting"
        Me.grpReporting.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'optGroupValue
        '
        _Appearance2.BackColor = System.Drawing.Color.Transparent
        _Appearance2.BackColorDisabled = System.Drawing.Color.Transparent
        resources.ApplyResources(_Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(_Appearance2, "Appearance2")
        _Appearance2.ForceApplyResources = "FontData|"
        Me.optGroupValue.Appearance = _Appearance2
        Me.optGroupValue.BackColor = System.Drawing.Color.Transparent
        Me.optGroupValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.optGroupValue.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem3.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem3.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem3, "ValueListItem1")
        ValueListItem3.ForceApplyResources = ""
        ValueListItem1Appearance2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem1Appearance2, "ValueListItem2")
        ValueListItem1Appearance2.ForceApplyResources = ""
        Me.optGroupValue.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem1Appearance2})
        Me.optGroupValue.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optGroupValue, "optGroupValue")
        Me.optGroupValue.Name = "optGroupValue"
        Me.optGroupValue.TextIndentation = 4
        '
        'chkUseReportingGroupValue
        '
        Me.chkUseReportingGroupValue.BackColor = System.Drawing.Color.Transparent
        Me.chkUseReportingGroupValue.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUseReportingGroupValue, "chkUseReportingGroupValue")
        Me.chkUseReportingGroupValue.Name = "chkUseReportingGroupValue"
        '
        'grpMonitoring
        '
        resources.ApplyResources(Me.grpMonitoring, "grpMonitoring")
        Me.grpMonitoring.Controls.Add(Me.chkTrackFieldProperties)
        Me.grpMonitoring.Name = "grpMonitoring"
        Me.grpMonitoring.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkTrackFieldProperties
        '
        Me.chkTrackFieldProperties.BackColor = System.Drawing.Color.Transparent
        Me.chkTrackFieldProperties.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkTrackFieldProperties, "chkTrackFieldProperties")
        Me.chkTrackFieldProperties.Name = "chkTrackFieldProperties"
        '
        'grpScripting
        '
        resources.ApplyResources(Me.grpScripting, "grpScripting")
        Me.grpScripting.Controls.Add(Me.chkAutoExportScript)
        Me.grpScripting.Name = "grpScripting"
        Me.grpScripting.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkAutoExportScript
        '
        Me.chkAutoExportScript.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoExportScript.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkAutoExportScript, "chkAutoExportScript")
        Me.chkAutoExportScript.Name = "chkAutoExportScript"
        '
        'ctlProjectGeneral
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.grpScripting)
        Me.Controls.Add(Me.grpMonitoring)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.grpWebModules)
        Me.Controls.Add(Me.grpOnlineLearning)
        Me.Controls.Add(Me.grpReporting)
        Me.Controls.Add(Me.grpFoldering)
        Me.Controls.Add(Me.grpRotation)
        Me.Name = "ctlProjectGeneral"
        resources.ApplyResources(Me, "$this")
        CType(Me.chkOCR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRotation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRotation.ResumeLayout(False)
        CType(Me.optRotationOnDisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFoldering, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFoldering.ResumeLayout(False)
        CType(Me.chkFoldering, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOnlineLearning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOnlineLearning.ResumeLayout(False)
        Me.grpOnlineLearning.PerformLayout()
        CType(Me.cbEnableOL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWebModules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWebModules.ResumeLayout(False)
        CType(Me.chkHandleThumbnailsInFileSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHandleImagesBitonalForWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWebBasedVerification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseRichLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWebBasedValidation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWebBasedCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.txtNoiseSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContrastSensitivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpReporting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReporting.ResumeLayout(False)
        CType(Me.optGroupValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseReportingGroupValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMonitoring.ResumeLayout(False)
        CType(Me.chkTrackFieldProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpScripting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScripting.ResumeLayout(False)
        CType(Me.chkAutoExportScript, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOnlineLearning As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnOLBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOLAdvanced As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtOLPath As System.Windows.Forms.TextBox
    Friend WithEvents cbEnableOL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents lblOLRoot As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents grpWebModules As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkWebBasedCorrection As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkWebBasedVerification As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkWebBasedValidation As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblRotationOnDisk As System.Windows.Forms.Label
    Friend WithEvents optRotationOnDisk As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkUseRichLayout As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtContrastSensitivity As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblContrastSensitivity As System.Windows.Forms.Label
    Friend WithEvents tbContrastSensitivity As Galtarix.Shared.TrackBar
    Friend WithEvents txtNoiseSensitivity As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblNoiseSensitivity As System.Windows.Forms.Label
    Friend WithEvents tbNoiseSensitivity As Galtarix.Shared.TrackBar
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents grpReporting As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optGroupValue As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkUseReportingGroupValue As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpMonitoring As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkTrackFieldProperties As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHandleThumbnailsInFileSystem As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHandleImagesBitonalForWeb As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpScripting As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAutoExportScript As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
