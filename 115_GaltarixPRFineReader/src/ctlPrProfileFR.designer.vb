<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPrProfileFR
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim appearance1 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlPrProfileFR))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        appearance1 = New Infragistics.Win.Appearance
        Me.grbTextLanguage = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblLang = New System.Windows.Forms.Label
        Me.lblDummy = New System.Windows.Forms.Label
        Me.chkLBLanguages = New System.Windows.Forms.CheckedListBox
        Me.grbPrinterType = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkReceipt = New System.Windows.Forms.CheckBox
        Me.chkHandprint = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmbWritingStyle = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblWritingStyle = New System.Windows.Forms.Label
        Me.chkMatrix = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkTypewriter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkNormal = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grbGeneralSettings = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblRecogMode = New Infragistics.Win.Misc.UltraLabel
        Me.grpRecognitionMode = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.txtWordSepChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkComprehensiveOrientationDetection = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkRemoveBackground = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkCorrectSkew = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkRemoveNoise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpDictionary = New Infragistics.Win.Misc.UltraGroupBox
        Me.btnNone = New Infragistics.Win.Misc.UltraButton
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton
        Me.txtDictionary = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.ErrorProviderL = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrorProviderBMode = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.grbTextLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbTextLanguage.SuspendLayout()
        CType(Me.grbPrinterType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbPrinterType.SuspendLayout()
        CType(Me.chkHandprint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWritingStyle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTypewriter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbGeneralSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbGeneralSettings.SuspendLayout()
        CType(Me.grpRecognitionMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWordSepChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkComprehensiveOrientationDetection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCorrectSkew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveNoise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDictionary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDictionary.SuspendLayout()
        CType(Me.txtDictionary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProviderL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProviderBMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grbTextLanguage
        '
        resources.ApplyResources(Me.grbTextLanguage, "grbTextLanguage")
        Me.grbTextLanguage.BackColorInternal = System.Drawing.Color.Transparent
        Me.grbTextLanguage.Controls.Add(Me.lblLang)
        Me.grbTextLanguage.Controls.Add(Me.lblDummy)
        Me.grbTextLanguage.Controls.Add(Me.chkLBLanguages)
        Me.grbTextLanguage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grbTextLanguage.Name = "grbTextLanguage"
        Me.grbTextLanguage.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.ExplorerBar
        '
        'lblLang
        '
        resources.ApplyResources(Me.lblLang, "lblLang")
        Me.lblLang.BackColor = System.Drawing.Color.Transparent
        Me.lblLang.Name = "lblLang"
        '
        'lblDummy
        '
        resources.ApplyResources(Me.lblDummy, "lblDummy")
        Me.lblDummy.BackColor = System.Drawing.Color.Transparent
        Me.lblDummy.Name = "lblDummy"
        '
        'chkLBLanguages
        '
        resources.ApplyResources(Me.chkLBLanguages, "chkLBLanguages")
        Me.chkLBLanguages.CheckOnClick = True
        Me.chkLBLanguages.Name = "chkLBLanguages"
        Me.chkLBLanguages.Sorted = True
        '
        'grbPrinterType
        '
        Me.grbPrinterType.BackColorInternal = System.Drawing.Color.Transparent
        Me.grbPrinterType.Controls.Add(Me.chkReceipt)
        Me.grbPrinterType.Controls.Add(Me.chkHandprint)
        Me.grbPrinterType.Controls.Add(Me.cmbWritingStyle)
        Me.grbPrinterType.Controls.Add(Me.lblWritingStyle)
        Me.grbPrinterType.Controls.Add(Me.chkMatrix)
        Me.grbPrinterType.Controls.Add(Me.chkTypewriter)
        Me.grbPrinterType.Controls.Add(Me.chkNormal)
        resources.ApplyResources(Me.grbPrinterType, "grbPrinterType")
        Me.grbPrinterType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grbPrinterType.Name = "grbPrinterType"
        Me.grbPrinterType.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.ExplorerBar
        '
        'chkReceipt
        '
        resources.ApplyResources(Me.chkReceipt, "chkReceipt")
        Me.chkReceipt.Name = "chkReceipt"
        Me.chkReceipt.UseVisualStyleBackColor = True
        '
        'chkHandprint
        '
        Me.chkHandprint.BackColor = System.Drawing.Color.Transparent
        Me.chkHandprint.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkHandprint, "chkHandprint")
        Me.chkHandprint.Name = "chkHandprint"
        '
        'cmbWritingStyle
        '
        Me.cmbWritingStyle.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbWritingStyle, "cmbWritingStyle")
        Me.cmbWritingStyle.MaxLength = 0
        Me.cmbWritingStyle.Name = "cmbWritingStyle"
        '
        'lblWritingStyle
        '
        Me.lblWritingStyle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblWritingStyle, "lblWritingStyle")
        Me.lblWritingStyle.Name = "lblWritingStyle"
        '
        'chkMatrix
        '
        Me.chkMatrix.BackColor = System.Drawing.Color.Transparent
        Me.chkMatrix.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMatrix.Checked = True
        Me.chkMatrix.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMatrix.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkMatrix, "chkMatrix")
        Me.chkMatrix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMatrix.Name = "chkMatrix"
        '
        'chkTypewriter
        '
        Me.chkTypewriter.BackColor = System.Drawing.Color.Transparent
        Me.chkTypewriter.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTypewriter.Checked = True
        Me.chkTypewriter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTypewriter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkTypewriter, "chkTypewriter")
        Me.chkTypewriter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTypewriter.Name = "chkTypewriter"
        '
        'chkNormal
        '
        Me.chkNormal.BackColor = System.Drawing.Color.Transparent
        Me.chkNormal.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkNormal.Checked = True
        Me.chkNormal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNormal.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkNormal, "chkNormal")
        Me.chkNormal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNormal.Name = "chkNormal"
        '
        'grbGeneralSettings
        '
        Me.grbGeneralSettings.BackColorInternal = System.Drawing.Color.Transparent
        Me.grbGeneralSettings.Controls.Add(Me.grpRecognitionMode)
        Me.grbGeneralSettings.Controls.Add(Me.lblRecogMode)
        Me.grbGeneralSettings.Controls.Add(Me.txtWordSepChars)
        Me.grbGeneralSettings.Controls.Add(Me.chkComprehensiveOrientationDetection)
        Me.grbGeneralSettings.Controls.Add(Me.chkRemoveBackground)
        Me.grbGeneralSettings.Controls.Add(Me.chkCorrectSkew)
        Me.grbGeneralSettings.Controls.Add(Me.chkRemoveNoise)
        Me.grbGeneralSettings.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.grbGeneralSettings, "grbGeneralSettings")
        Me.grbGeneralSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grbGeneralSettings.Name = "grbGeneralSettings"
        Me.grbGeneralSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.ExplorerBar
        '
        'lblRecogMode
        '
        resources.ApplyResources(Me.lblRecogMode, "lblRecogMode")
        Me.lblRecogMode.Name = "lblRecogMode"
        '
        'grpRecognitionMode
        '
        Me.grpRecognitionMode.BackColor = System.Drawing.Color.Transparent
        Me.grpRecognitionMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpRecognitionMode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem1.DataValue = "Default Item"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "ValueListItem1"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        ValueListItem3.DataValue = "ValueListItem2"
        resources.ApplyResources(ValueListItem3, "ValueListItem3")
        ValueListItem3.ForceApplyResources = ""
        Me.grpRecognitionMode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.grpRecognitionMode.ItemSpacingVertical = 6
        resources.ApplyResources(Me.grpRecognitionMode, "grpRecognitionMode")
        Me.grpRecognitionMode.Name = "grpRecognitionMode"
        Me.grpRecognitionMode.TextIndentation = 4
        '
        'txtWordSepChars
        '
        Me.txtWordSepChars.AcceptsReturn = True
        appearance1.BackColor = System.Drawing.SystemColors.Window
        appearance1.Cursor = System.Windows.Forms.Cursors.IBeam
        appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWordSepChars.Appearance = appearance1
        resources.ApplyResources(Me.txtWordSepChars, "txtWordSepChars")
        Me.txtWordSepChars.BackColor = System.Drawing.SystemColors.Window
        Me.txtWordSepChars.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWordSepChars.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWordSepChars.MaxLength = 0
        Me.txtWordSepChars.Name = "txtWordSepChars"
        '
        'chkComprehensiveOrientationDetection
        '
        Me.chkComprehensiveOrientationDetection.BackColor = System.Drawing.Color.Transparent
        Me.chkComprehensiveOrientationDetection.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkComprehensiveOrientationDetection.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkComprehensiveOrientationDetection.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkComprehensiveOrientationDetection, "chkComprehensiveOrientationDetection")
        Me.chkComprehensiveOrientationDetection.Name = "chkComprehensiveOrientationDetection"
        '
        'chkRemoveBackground
        '
        Me.chkRemoveBackground.BackColor = System.Drawing.Color.Transparent
        Me.chkRemoveBackground.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRemoveBackground.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkRemoveBackground, "chkRemoveBackground")
        Me.chkRemoveBackground.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRemoveBackground.Name = "chkRemoveBackground"
        '
        'chkCorrectSkew
        '
        Me.chkCorrectSkew.BackColor = System.Drawing.Color.Transparent
        Me.chkCorrectSkew.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCorrectSkew.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkCorrectSkew, "chkCorrectSkew")
        Me.chkCorrectSkew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrectSkew.Name = "chkCorrectSkew"
        '
        'chkRemoveNoise
        '
        Me.chkRemoveNoise.BackColor = System.Drawing.Color.Transparent
        Me.chkRemoveNoise.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRemoveNoise.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkRemoveNoise, "chkRemoveNoise")
        Me.chkRemoveNoise.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRemoveNoise.Name = "chkRemoveNoise"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'grpDictionary
        '
        Me.grpDictionary.Controls.Add(Me.btnNone)
        Me.grpDictionary.Controls.Add(Me.btnBrowse)
        Me.grpDictionary.Controls.Add(Me.txtDictionary)
        resources.ApplyResources(Me.grpDictionary, "grpDictionary")
        Me.grpDictionary.Name = "grpDictionary"
        Me.grpDictionary.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.ExplorerBar
        '
        'btnNone
        '
        resources.ApplyResources(Me.btnNone, "btnNone")
        Me.btnNone.Name = "btnNone"
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Name = "btnBrowse"
        '
        'txtDictionary
        '
        resources.ApplyResources(Me.txtDictionary, "txtDictionary")
        Me.ErrorProviderL.SetIconPadding(Me.txtDictionary, CType(resources.GetObject("txtDictionary.IconPadding"), Integer))
        Me.txtDictionary.Name = "txtDictionary"
        Me.txtDictionary.ReadOnly = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'ErrorProviderL
        '
        Me.ErrorProviderL.ContainerControl = Me
        '
        'ErrorProviderBMode
        '
        Me.ErrorProviderBMode.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProviderBMode, "ErrorProviderBMode")
        '
        'ctlPrProfileFR
        '
        Me.Controls.Add(Me.grpDictionary)
        Me.Controls.Add(Me.grbTextLanguage)
        Me.Controls.Add(Me.grbPrinterType)
        Me.Controls.Add(Me.grbGeneralSettings)
        Me.Name = "ctlPrProfileFR"
        resources.ApplyResources(Me, "$this")
        CType(Me.grbTextLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbTextLanguage.ResumeLayout(False)
        CType(Me.grbPrinterType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbPrinterType.ResumeLayout(False)
        Me.grbPrinterType.PerformLayout()
        CType(Me.chkHandprint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWritingStyle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTypewriter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbGeneralSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbGeneralSettings.ResumeLayout(False)
        CType(Me.grpRecognitionMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWordSepChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkComprehensiveOrientationDetection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCorrectSkew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveNoise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDictionary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDictionary.ResumeLayout(False)
        Me.grpDictionary.PerformLayout()
        CType(Me.txtDictionary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProviderL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProviderBMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents grbTextLanguage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblLang As System.Windows.Forms.Label
    Friend WithEvents chkLBLanguages As System.Windows.Forms.CheckedListBox
    Public WithEvents grbPrinterType As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents chkMatrix As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents chkTypewriter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents chkNormal As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents grbGeneralSettings As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents chkCorrectSkew As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtWordSepChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents chkRemoveNoise As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents chkRemoveBackground As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHandprint As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmbWritingStyle As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblWritingStyle As System.Windows.Forms.Label
    Friend WithEvents grpDictionary As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnNone As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtDictionary As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents chkComprehensiveOrientationDetection As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ErrorProviderL As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents chkReceipt As System.Windows.Forms.CheckBox
    Friend WithEvents ErrorProviderBMode As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblRecogMode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpRecognitionMode As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
