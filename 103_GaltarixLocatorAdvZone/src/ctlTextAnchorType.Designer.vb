Imports Infragistics.Win
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlTextAnchorType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlTextAnchorType))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.grpRecognitionProfile = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblErrorIcon = New System.Windows.Forms.Label()
        Me.lblErrorText = New System.Windows.Forms.Label()
        Me.numThreshold = New System.Windows.Forms.NumericUpDown()
        Me.btnRecognizeSearchZone = New System.Windows.Forms.Button()
        Me.lblThreshold = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.lbRecText = New System.Windows.Forms.Label()
        Me.btnRecogProfiles = New Infragistics.Win.Misc.UltraButton()
        Me.txtAnchorKeyword = New System.Windows.Forms.TextBox()
        Me.btnEditRecogProfile = New Infragistics.Win.Misc.UltraButton()
        Me.cmbRecogProfiles = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lbKeyword = New System.Windows.Forms.Label()
        Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.WarningProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.timerTryMatch = New System.Windows.Forms.Timer(Me.components)
        CType(Me.grpRecognitionProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRecognitionProfile.SuspendLayout()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRecogProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarningProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpRecognitionProfile
        '
        Me.grpRecognitionProfile.Controls.Add(Me.lblErrorIcon)
        Me.grpRecognitionProfile.Controls.Add(Me.lblErrorText)
        Me.grpRecognitionProfile.Controls.Add(Me.numThreshold)
        Me.grpRecognitionProfile.Controls.Add(Me.btnRecognizeSearchZone)
        Me.grpRecognitionProfile.Controls.Add(Me.lblThreshold)
        Me.grpRecognitionProfile.Controls.Add(Me.lblPercent)
        Me.grpRecognitionProfile.Controls.Add(Me.lbRecText)
        Me.grpRecognitionProfile.Controls.Add(Me.btnRecogProfiles)
        Me.grpRecognitionProfile.Controls.Add(Me.txtAnchorKeyword)
        Me.grpRecognitionProfile.Controls.Add(Me.btnEditRecogProfile)
        Me.grpRecognitionProfile.Controls.Add(Me.cmbRecogProfiles)
        Me.grpRecognitionProfile.Controls.Add(Me.lbKeyword)
        resources.ApplyResources(Me.grpRecognitionProfile, "grpRecognitionProfile")
        Me.grpRecognitionProfile.Name = "grpRecognitionProfile"
        Me.grpRecognitionProfile.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblErrorIcon
        '
        Me.lblErrorIcon.BackColor = System.Drawing.Color.Transparent
        Me.lblErrorIcon.Image = My.Resources.Resources.ErrorIcon
        resources.ApplyResources(Me.lblErrorIcon, "lblErrorIcon")
        Me.lblErrorIcon.Name = "lblErrorIcon"
        '
        'lblErrorText
        '
        Me.lblErrorText.BackColor = System.Drawing.Color.Transparent
        Me.WarningProvider.SetIconAlignment(Me.lblErrorText, CType(resources.GetObject("lblErrorText.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconAlignment(Me.lblErrorText, CType(resources.GetObject("lblErrorText.IconAlignment1"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.lblErrorText, "lblErrorText")
        Me.lblErrorText.Name = "lblErrorText"
        '
        'numThreshold
        '
        resources.ApplyResources(Me.numThreshold, "numThreshold")
        Me.numThreshold.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.numThreshold.Name = "numThreshold"
        Me.numThreshold.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'btnRecognizeSearchZone
        '
        Me.btnRecognizeSearchZone.Image = My.Resources.Resources.Refresh
        resources.ApplyResources(Me.btnRecognizeSearchZone, "btnRecognizeSearchZone")
        Me.btnRecognizeSearchZone.Name = "btnRecognizeSearchZone"
        Me.btnRecognizeSearchZone.UseVisualStyleBackColor = True
        '
        'lblThreshold
        '
        Me.lblThreshold.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblThreshold, "lblThreshold")
        Me.lblThreshold.Name = "lblThreshold"
        '
        'lblPercent
        '
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPercent, "lblPercent")
        Me.lblPercent.Name = "lblPercent"
        '
        'lbRecText
        '
        Me.lbRecText.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbRecText, "lbRecText")
        Me.lbRecText.Name = "lbRecText"
        '
        'btnRecogProfiles
        '
        Me.btnRecogProfiles.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnRecogProfiles, "btnRecogProfiles")
        Me.btnRecogProfiles.Name = "btnRecogProfiles"
        '
        'txtAnchorKeyword
        '
        resources.ApplyResources(Me.txtAnchorKeyword, "txtAnchorKeyword")
        Me.txtAnchorKeyword.Name = "txtAnchorKeyword"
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
        'lbKeyword
        '
        Me.lbKeyword.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbKeyword, "lbKeyword")
        Me.lbKeyword.Name = "lbKeyword"
        '
        'ToolTipManager
        '
        Me.ToolTipManager.ContainingControl = Me
        Me.ToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'WarningProvider
        '
        Me.WarningProvider.ContainerControl = Me
        resources.ApplyResources(Me.WarningProvider, "WarningProvider")
        '
        'timerTryMatch
        '
        Me.timerTryMatch.Interval = 500
        '
        'ctlTextAnchorType
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpRecognitionProfile)
        Me.Name = "ctlTextAnchorType"
        CType(Me.grpRecognitionProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRecognitionProfile.ResumeLayout(False)
        Me.grpRecognitionProfile.PerformLayout()
        CType(Me.numThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRecogProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarningProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpRecognitionProfile As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnRecogProfiles As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtAnchorKeyword As System.Windows.Forms.TextBox
    Friend WithEvents btnEditRecogProfile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbRecogProfiles As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lbKeyword As System.Windows.Forms.Label
    Friend WithEvents lbRecText As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents numThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblThreshold As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnRecognizeSearchZone As System.Windows.Forms.Button
    Friend WithEvents WarningProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents timerTryMatch As System.Windows.Forms.Timer
    Friend WithEvents lblErrorText As Label
    Friend WithEvents lblErrorIcon As Label
End Class
