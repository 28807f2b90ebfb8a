<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputConfidence
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InputConfidence))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraPopupControlContainer1 = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.picThresholdBackground = New System.Windows.Forms.PictureBox
        Me.picThreshold = New System.Windows.Forms.PictureBox
        Me.chkGeneric = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.iglType = New System.Windows.Forms.ImageList(Me.components)
        Me.chkSpecific = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkRulesBased = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.nudThreshold = New System.Windows.Forms.NumericUpDown
        Me.chkUseCondition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.iglStates = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.picThresholdBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picThresholdBackground
        '
        Me.picThresholdBackground.BackColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.picThresholdBackground, "picThresholdBackground")
        Me.picThresholdBackground.Name = "picThresholdBackground"
        Me.picThresholdBackground.TabStop = False
        '
        'picThreshold
        '
        Me.picThreshold.BackColor = System.Drawing.Color.DarkOrange
        resources.ApplyResources(Me.picThreshold, "picThreshold")
        Me.picThreshold.Name = "picThreshold"
        Me.picThreshold.TabStop = False
        '
        'chkGeneric
        '
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.chkGeneric.Appearance = Appearance1
        Me.chkGeneric.Checked = True
        Me.chkGeneric.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkGeneric, "chkGeneric")
        Me.chkGeneric.Name = "chkGeneric"
        Me.chkGeneric.Style = Infragistics.Win.EditCheckStyle.Check
        '
        'iglType
        '
        Me.iglType.ImageStream = CType(resources.GetObject("iglType.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iglType.TransparentColor = System.Drawing.Color.Transparent
        Me.iglType.Images.SetKeyName(0, "GenericChecked.ico")
        Me.iglType.Images.SetKeyName(1, "GenericUnchecked.ico")
        Me.iglType.Images.SetKeyName(2, "RulesBasedChecked.ico")
        Me.iglType.Images.SetKeyName(3, "RulesBasedUnchecked.ico")
        Me.iglType.Images.SetKeyName(4, "SpecificChecked.ico")
        Me.iglType.Images.SetKeyName(5, "SpecificUnchecked.ico")
        Me.iglType.Images.SetKeyName(6, "CheckMarkGreen.ico")
        Me.iglType.Images.SetKeyName(7, "Cross.ico")
        Me.iglType.Images.SetKeyName(8, "Green.ico")
        Me.iglType.Images.SetKeyName(9, "CheckMark.ico")
        Me.iglType.Images.SetKeyName(10, "Check.ico")
        '
        'chkSpecific
        '
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.chkSpecific.Appearance = Appearance2
        Me.chkSpecific.Checked = True
        Me.chkSpecific.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkSpecific, "chkSpecific")
        Me.chkSpecific.Name = "chkSpecific"
        Me.chkSpecific.Style = Infragistics.Win.EditCheckStyle.Check
        '
        'chkRulesBased
        '
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.chkRulesBased.Appearance = Appearance3
        Me.chkRulesBased.Checked = True
        Me.chkRulesBased.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkRulesBased, "chkRulesBased")
        Me.chkRulesBased.Name = "chkRulesBased"
        Me.chkRulesBased.Style = Infragistics.Win.EditCheckStyle.Check
        '
        'nudThreshold
        '
        resources.ApplyResources(Me.nudThreshold, "nudThreshold")
        Me.nudThreshold.Name = "nudThreshold"
        '
        'chkUseCondition
        '
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "FontData|"
        Me.chkUseCondition.Appearance = Appearance4
        Me.chkUseCondition.Checked = True
        Me.chkUseCondition.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkUseCondition, "chkUseCondition")
        Me.chkUseCondition.Name = "chkUseCondition"
        Me.chkUseCondition.Style = Infragistics.Win.EditCheckStyle.Check
        '
        'iglStates
        '
        Me.iglStates.ImageStream = CType(resources.GetObject("iglStates.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iglStates.TransparentColor = System.Drawing.Color.Transparent
        Me.iglStates.Images.SetKeyName(0, "empty.ico")
        Me.iglStates.Images.SetKeyName(1, "Check.ico")
        Me.iglStates.Images.SetKeyName(2, "equal.ico")
        Me.iglStates.Images.SetKeyName(3, "NotUsed.ico")
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'InputConfidence
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.nudThreshold)
        Me.Controls.Add(Me.chkRulesBased)
        Me.Controls.Add(Me.chkSpecific)
        Me.Controls.Add(Me.chkUseCondition)
        Me.Controls.Add(Me.chkGeneric)
        Me.Controls.Add(Me.picThreshold)
        Me.Controls.Add(Me.picThresholdBackground)
        Me.Name = "InputConfidence"
        CType(Me.picThresholdBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPopupControlContainer1 As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents picThresholdBackground As System.Windows.Forms.PictureBox
    Friend WithEvents picThreshold As System.Windows.Forms.PictureBox
    Friend WithEvents chkGeneric As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSpecific As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRulesBased As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents nudThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkUseCondition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents iglStates As System.Windows.Forms.ImageList
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents iglType As System.Windows.Forms.ImageList

End Class
