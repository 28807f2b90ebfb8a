<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlLocatorAnchorType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLocatorAnchorType))
        Me.grpBLOBAnchorImage = New Infragistics.Win.Misc.UltraGroupBox()
        Me._runLocatorButton = New Galtarix.Locator.TestLocatorButton()
        Me._runOcrButton = New System.Windows.Forms.Button()
        Me.errorIconLabel = New System.Windows.Forms.Label()
        Me.errorTextLabel = New System.Windows.Forms.Label()
        Me._locatorsCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me._inputLocatorLabel = New System.Windows.Forms.Label()
        Me._thresholdNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me._thresholdLabel = New System.Windows.Forms.Label()
        Me._percentLabel = New System.Windows.Forms.Label()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.grpBLOBAnchorImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBLOBAnchorImage.SuspendLayout()
        CType(Me._locatorsCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._thresholdNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBLOBAnchorImage
        '
        Me.grpBLOBAnchorImage.Controls.Add(Me._runLocatorButton)
        Me.grpBLOBAnchorImage.Controls.Add(Me._runOcrButton)
        Me.grpBLOBAnchorImage.Controls.Add(Me.errorIconLabel)
        Me.grpBLOBAnchorImage.Controls.Add(Me.errorTextLabel)
        Me.grpBLOBAnchorImage.Controls.Add(Me._locatorsCombo)
        Me.grpBLOBAnchorImage.Controls.Add(Me._inputLocatorLabel)
        Me.grpBLOBAnchorImage.Controls.Add(Me._thresholdNumericUpDown)
        Me.grpBLOBAnchorImage.Controls.Add(Me._thresholdLabel)
        Me.grpBLOBAnchorImage.Controls.Add(Me._percentLabel)
        resources.ApplyResources(Me.grpBLOBAnchorImage, "grpBLOBAnchorImage")
        Me.grpBLOBAnchorImage.Name = "grpBLOBAnchorImage"
        Me.grpBLOBAnchorImage.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        '_runLocatorButton
        '
        resources.ApplyResources(Me._runLocatorButton, "_runLocatorButton")
        Me._runLocatorButton.LocatorName = Nothing
        Me._runLocatorButton.Name = "_runLocatorButton"
        '
        '_runOcrButton
        '
        resources.ApplyResources(Me._runOcrButton, "_runOcrButton")
        Me._runOcrButton.Image = My.Resources.Resources.Ocr
        Me._runOcrButton.Name = "_runOcrButton"
        Me._runOcrButton.UseVisualStyleBackColor = True
        '
        'errorIconLabel
        '
        Me.errorIconLabel.BackColor = System.Drawing.Color.Transparent
        Me.errorIconLabel.Image = My.Resources.Resources.ErrorIcon
        resources.ApplyResources(Me.errorIconLabel, "errorIconLabel")
        Me.errorIconLabel.Name = "errorIconLabel"
        '
        'errorTextLabel
        '
        resources.ApplyResources(Me.errorTextLabel, "errorTextLabel")
        Me.errorTextLabel.BackColor = System.Drawing.Color.Transparent
        Me.errorTextLabel.Name = "errorTextLabel"
        '
        '_locatorsCombo
        '
        resources.ApplyResources(Me._locatorsCombo, "_locatorsCombo")
        Me._locatorsCombo.DropDownListWidth = -1
        Me._locatorsCombo.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me._locatorsCombo.MaxLength = 0
        Me._locatorsCombo.Name = "_locatorsCombo"
        '
        '_inputLocatorLabel
        '
        Me._inputLocatorLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me._inputLocatorLabel, "_inputLocatorLabel")
        Me._inputLocatorLabel.Name = "_inputLocatorLabel"
        '
        '_thresholdNumericUpDown
        '
        resources.ApplyResources(Me._thresholdNumericUpDown, "_thresholdNumericUpDown")
        Me._thresholdNumericUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me._thresholdNumericUpDown.Name = "_thresholdNumericUpDown"
        Me._thresholdNumericUpDown.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        '_thresholdLabel
        '
        Me._thresholdLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me._thresholdLabel, "_thresholdLabel")
        Me._thresholdLabel.Name = "_thresholdLabel"
        '
        '_percentLabel
        '
        Me._percentLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me._percentLabel, "_percentLabel")
        Me._percentLabel.Name = "_percentLabel"
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "")
        '
        'ToolTipManager
        '
        Me.ToolTipManager.ContainingControl = Me
        Me.ToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        '
        '$this
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpBLOBAnchorImage)
        Me.Name = "ctlLocatorAnchorType"
        CType(Me.grpBLOBAnchorImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBLOBAnchorImage.ResumeLayout(False)
        Me.grpBLOBAnchorImage.PerformLayout()
        CType(Me._locatorsCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._thresholdNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpBLOBAnchorImage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents _thresholdLabel As System.Windows.Forms.Label
    Friend WithEvents _percentLabel As System.Windows.Forms.Label
    Friend WithEvents _thresholdNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _inputLocatorLabel As System.Windows.Forms.Label
    Friend WithEvents _locatorsCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents errorIconLabel As System.Windows.Forms.Label
    Friend WithEvents errorTextLabel As System.Windows.Forms.Label
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents _runOcrButton As System.Windows.Forms.Button
    Friend WithEvents _runLocatorButton As Galtarix.Locator.TestLocatorButton
End Class
