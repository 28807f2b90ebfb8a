<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabGeneral
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabGeneral))
        Me.cmbLocators = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.chkUseOtherLocator = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grbNonRegularSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblMm2 = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.lblMm1 = New System.Windows.Forms.Label()
        Me.nudGapBetweenWords = New System.Windows.Forms.NumericUpDown()
        Me.nudCompareDistance = New System.Windows.Forms.NumericUpDown()
        Me.nudAlternativeLength = New System.Windows.Forms.NumericUpDown()
        Me.nudWordCount = New System.Windows.Forms.NumericUpDown()
        Me.lblMaxWordCount = New System.Windows.Forms.Label()
        Me.lblMaxCompareDistance = New System.Windows.Forms.Label()
        Me.lblMaxAlternativeLength = New System.Windows.Forms.Label()
        Me.lblMaxGapBetweenWords = New System.Windows.Forms.Label()
        Me.grbRegularSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnOcrSubstitution = New Infragistics.Win.Misc.UltraButton()
        Me.chkUseOcrSubstitution = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grbAdvancedSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.cmbLocators, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseOtherLocator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbNonRegularSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbNonRegularSettings.SuspendLayout()
        CType(Me.nudGapBetweenWords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCompareDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAlternativeLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWordCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbRegularSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbRegularSettings.SuspendLayout()
        CType(Me.chkUseOcrSubstitution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbAdvancedSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbAdvancedSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbLocators
        '
        Me.cmbLocators.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        resources.ApplyResources(Me.cmbLocators, "cmbLocators")
        Me.cmbLocators.MaxLength = 0
        Me.cmbLocators.Name = "cmbLocators"
        '
        'chkUseOtherLocator
        '
        Me.chkUseOtherLocator.BackColor = System.Drawing.Color.Transparent
        Me.chkUseOtherLocator.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUseOtherLocator, "chkUseOtherLocator")
        Me.chkUseOtherLocator.Name = "chkUseOtherLocator"
        '
        'grbNonRegularSettings
        '
        Me.grbNonRegularSettings.Controls.Add(Me.lblMm2)
        Me.grbNonRegularSettings.Controls.Add(Me.lblPercent)
        Me.grbNonRegularSettings.Controls.Add(Me.lblMm1)
        Me.grbNonRegularSettings.Controls.Add(Me.nudGapBetweenWords)
        Me.grbNonRegularSettings.Controls.Add(Me.nudCompareDistance)
        Me.grbNonRegularSettings.Controls.Add(Me.nudAlternativeLength)
        Me.grbNonRegularSettings.Controls.Add(Me.nudWordCount)
        Me.grbNonRegularSettings.Controls.Add(Me.lblMaxWordCount)
        Me.grbNonRegularSettings.Controls.Add(Me.lblMaxCompareDistance)
        Me.grbNonRegularSettings.Controls.Add(Me.lblMaxAlternativeLength)
        Me.grbNonRegularSettings.Controls.Add(Me.lblMaxGapBetweenWords)
        resources.ApplyResources(Me.grbNonRegularSettings, "grbNonRegularSettings")
        Me.grbNonRegularSettings.Name = "grbNonRegularSettings"
        Me.grbNonRegularSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblMm2
        '
        resources.ApplyResources(Me.lblMm2, "lblMm2")
        Me.lblMm2.BackColor = System.Drawing.Color.Transparent
        Me.lblMm2.Name = "lblMm2"
        '
        'lblPercent
        '
        resources.ApplyResources(Me.lblPercent, "lblPercent")
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblPercent.Name = "lblPercent"
        '
        'lblMm1
        '
        resources.ApplyResources(Me.lblMm1, "lblMm1")
        Me.lblMm1.BackColor = System.Drawing.Color.Transparent
        Me.lblMm1.Name = "lblMm1"
        '
        'nudGapBetweenWords
        '
        Me.nudGapBetweenWords.DecimalPlaces = 2
        resources.ApplyResources(Me.nudGapBetweenWords, "nudGapBetweenWords")
        Me.nudGapBetweenWords.Name = "nudGapBetweenWords"
        '
        'nudCompareDistance
        '
        resources.ApplyResources(Me.nudCompareDistance, "nudCompareDistance")
        Me.nudCompareDistance.Name = "nudCompareDistance"
        '
        'nudAlternativeLength
        '
        Me.nudAlternativeLength.DecimalPlaces = 2
        resources.ApplyResources(Me.nudAlternativeLength, "nudAlternativeLength")
        Me.nudAlternativeLength.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudAlternativeLength.Name = "nudAlternativeLength"
        '
        'nudWordCount
        '
        resources.ApplyResources(Me.nudWordCount, "nudWordCount")
        Me.nudWordCount.Name = "nudWordCount"
        '
        'lblMaxWordCount
        '
        Me.lblMaxWordCount.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMaxWordCount, "lblMaxWordCount")
        Me.lblMaxWordCount.Name = "lblMaxWordCount"
        '
        'lblMaxCompareDistance
        '
        Me.lblMaxCompareDistance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMaxCompareDistance, "lblMaxCompareDistance")
        Me.lblMaxCompareDistance.Name = "lblMaxCompareDistance"
        '
        'lblMaxAlternativeLength
        '
        Me.lblMaxAlternativeLength.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMaxAlternativeLength, "lblMaxAlternativeLength")
        Me.lblMaxAlternativeLength.Name = "lblMaxAlternativeLength"
        '
        'lblMaxGapBetweenWords
        '
        Me.lblMaxGapBetweenWords.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMaxGapBetweenWords, "lblMaxGapBetweenWords")
        Me.lblMaxGapBetweenWords.Name = "lblMaxGapBetweenWords"
        '
        'grbRegularSettings
        '
        Me.grbRegularSettings.Controls.Add(Me.btnOcrSubstitution)
        Me.grbRegularSettings.Controls.Add(Me.chkUseOcrSubstitution)
        resources.ApplyResources(Me.grbRegularSettings, "grbRegularSettings")
        Me.grbRegularSettings.Name = "grbRegularSettings"
        Me.grbRegularSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'btnOcrSubstitution
        '
        resources.ApplyResources(Me.btnOcrSubstitution, "btnOcrSubstitution")
        Me.btnOcrSubstitution.Name = "btnOcrSubstitution"
        '
        'chkUseOcrSubstitution
        '
        Me.chkUseOcrSubstitution.BackColor = System.Drawing.Color.Transparent
        Me.chkUseOcrSubstitution.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUseOcrSubstitution, "chkUseOcrSubstitution")
        Me.chkUseOcrSubstitution.Name = "chkUseOcrSubstitution"
        '
        'grbAdvancedSettings
        '
        resources.ApplyResources(Me.grbAdvancedSettings, "grbAdvancedSettings")
        Me.grbAdvancedSettings.Controls.Add(Me.grbNonRegularSettings)
        Me.grbAdvancedSettings.Controls.Add(Me.chkUseOtherLocator)
        Me.grbAdvancedSettings.Controls.Add(Me.grbRegularSettings)
        Me.grbAdvancedSettings.Controls.Add(Me.cmbLocators)
        Me.grbAdvancedSettings.Name = "grbAdvancedSettings"
        Me.grbAdvancedSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.InitialDelay = 1200
        '
        'TabGeneral
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grbAdvancedSettings)
        Me.Name = "TabGeneral"
        CType(Me.cmbLocators, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseOtherLocator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbNonRegularSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbNonRegularSettings.ResumeLayout(False)
        Me.grbNonRegularSettings.PerformLayout()
        CType(Me.nudGapBetweenWords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCompareDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAlternativeLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWordCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbRegularSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbRegularSettings.ResumeLayout(False)
        CType(Me.chkUseOcrSubstitution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbAdvancedSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbAdvancedSettings.ResumeLayout(False)
        Me.grbAdvancedSettings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbLocators As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents chkUseOtherLocator As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grbNonRegularSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblMm2 As Label
    Friend WithEvents lblMm1 As Label
    Friend WithEvents nudGapBetweenWords As NumericUpDown
    Friend WithEvents nudCompareDistance As NumericUpDown
    Friend WithEvents nudAlternativeLength As NumericUpDown
    Friend WithEvents nudWordCount As NumericUpDown
    Friend WithEvents lblMaxWordCount As System.Windows.Forms.Label
    Friend WithEvents lblMaxCompareDistance As System.Windows.Forms.Label
    Friend WithEvents lblMaxAlternativeLength As System.Windows.Forms.Label
    Friend WithEvents lblMaxGapBetweenWords As System.Windows.Forms.Label
    Friend WithEvents grbRegularSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnOcrSubstitution As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkUseOcrSubstitution As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblPercent As Label
    Friend WithEvents grbAdvancedSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
