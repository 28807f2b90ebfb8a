<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlClassAdvancedOptions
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
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlClassAdvancedOptions))
        Appearance1 = New Infragistics.Win.Appearance()
        Me.grpClassificationThresholds = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cboFieldGroupValue = New System.Windows.Forms.ComboBox()
        Me.lblFieldGroupValue = New System.Windows.Forms.Label()
        Me.lblTDS = New System.Windows.Forms.Label()
        Me.tbTDS = New Galtarix.Shared.TrackBar()
        Me.txtTDS = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLayoutClassification = New System.Windows.Forms.Label()
        Me.lblContentClassification = New System.Windows.Forms.Label()
        Me.tbLayoutClassification = New Galtarix.Shared.TrackBar()
        Me.tbContentClassification = New Galtarix.Shared.TrackBar()
        Me.txtLayoutClassification = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtContentClassification = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSelectConfidence = New Infragistics.Win.Misc.UltraLabel()
        Me.chkUseProjectLevelThreshold = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.grpClassificationThresholds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpClassificationThresholds.SuspendLayout()
        CType(Me.txtTDS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayoutClassification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContentClassification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseProjectLevelThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpClassificationThresholds
        '
        resources.ApplyResources(Me.grpClassificationThresholds, "grpClassificationThresholds")
        Me.grpClassificationThresholds.Controls.Add(Me.cboFieldGroupValue)
        Me.grpClassificationThresholds.Controls.Add(Me.lblFieldGroupValue)
        Me.grpClassificationThresholds.Controls.Add(Me.lblTDS)
        Me.grpClassificationThresholds.Controls.Add(Me.tbTDS)
        Me.grpClassificationThresholds.Controls.Add(Me.txtTDS)
        Me.grpClassificationThresholds.Controls.Add(Me.lblLayoutClassification)
        Me.grpClassificationThresholds.Controls.Add(Me.lblContentClassification)
        Me.grpClassificationThresholds.Controls.Add(Me.tbLayoutClassification)
        Me.grpClassificationThresholds.Controls.Add(Me.tbContentClassification)
        Me.grpClassificationThresholds.Controls.Add(Me.txtLayoutClassification)
        Me.grpClassificationThresholds.Controls.Add(Me.txtContentClassification)
        Me.grpClassificationThresholds.Controls.Add(Me.lblSelectConfidence)
        Me.grpClassificationThresholds.Controls.Add(Me.chkUseProjectLevelThreshold)
        Me.grpClassificationThresholds.Name = "grpClassificationThresholds"
        Me.grpClassificationThresholds.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cboFieldGroupValue
        '
        Me.cboFieldGroupValue.FormattingEnabled = True
        resources.ApplyResources(Me.cboFieldGroupValue, "cboFieldGroupValue")
        Me.cboFieldGroupValue.Name = "cboFieldGroupValue"
        '
        'lblFieldGroupValue
        '
        Me.lblFieldGroupValue.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFieldGroupValue, "lblFieldGroupValue")
        Me.lblFieldGroupValue.Name = "lblFieldGroupValue"
        '
        'lblTDS
        '
        Me.lblTDS.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTDS, "lblTDS")
        Me.lblTDS.Name = "lblTDS"
        '
        'tbTDS
        '
        Me.tbTDS.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbTDS, "tbTDS")
        Me.tbTDS.LargeChange = 10
        Me.tbTDS.Maximum = 100
        Me.tbTDS.Name = "tbTDS"
        Me.tbTDS.TickFrequency = 10
        Me.ToolTip.SetToolTip(Me.tbTDS, resources.GetString("tbTDS.ToolTip"))
        '
        'txtTDS
        '
        resources.ApplyResources(Me.txtTDS, "txtTDS")
        Me.txtTDS.MaxLength = 8
        Me.txtTDS.Name = "txtTDS"
        Me.ToolTip.SetToolTip(Me.txtTDS, resources.GetString("txtTDS.ToolTip"))
        '
        'lblLayoutClassification
        '
        Me.lblLayoutClassification.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLayoutClassification, "lblLayoutClassification")
        Me.lblLayoutClassification.Name = "lblLayoutClassification"
        '
        'lblContentClassification
        '
        Me.lblContentClassification.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblContentClassification, "lblContentClassification")
        Me.lblContentClassification.Name = "lblContentClassification"
        '
        'tbLayoutClassification
        '
        Me.tbLayoutClassification.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbLayoutClassification, "tbLayoutClassification")
        Me.tbLayoutClassification.LargeChange = 10
        Me.tbLayoutClassification.Maximum = 100
        Me.tbLayoutClassification.Name = "tbLayoutClassification"
        Me.tbLayoutClassification.TickFrequency = 10
        Me.ToolTip.SetToolTip(Me.tbLayoutClassification, resources.GetString("tbLayoutClassification.ToolTip"))
        '
        'tbContentClassification
        '
        Me.tbContentClassification.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbContentClassification, "tbContentClassification")
        Me.tbContentClassification.LargeChange = 10
        Me.tbContentClassification.Maximum = 100
        Me.tbContentClassification.Name = "tbContentClassification"
        Me.tbContentClassification.TickFrequency = 10
        Me.ToolTip.SetToolTip(Me.tbContentClassification, resources.GetString("tbContentClassification.ToolTip"))
        '
        'txtLayoutClassification
        '
        resources.ApplyResources(Me.txtLayoutClassification, "txtLayoutClassification")
        Me.txtLayoutClassification.MaxLength = 8
        Me.txtLayoutClassification.Name = "txtLayoutClassification"
        Me.ToolTip.SetToolTip(Me.txtLayoutClassification, resources.GetString("txtLayoutClassification.ToolTip"))
        '
        'txtContentClassification
        '
        resources.ApplyResources(Me.txtContentClassification, "txtContentClassification")
        Me.txtContentClassification.MaxLength = 8
        Me.txtContentClassification.Name = "txtContentClassification"
        Me.ToolTip.SetToolTip(Me.txtContentClassification, resources.GetString("txtContentClassification.ToolTip"))
        '
        'lblSelectConfidence
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.lblSelectConfidence.Appearance = Appearance1
        resources.ApplyResources(Me.lblSelectConfidence, "lblSelectConfidence")
        Me.lblSelectConfidence.Name = "lblSelectConfidence"
        '
        'chkUseProjectLevelThreshold
        '
        Me.chkUseProjectLevelThreshold.BackColor = System.Drawing.Color.Transparent
        Me.chkUseProjectLevelThreshold.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkUseProjectLevelThreshold, "chkUseProjectLevelThreshold")
        Me.chkUseProjectLevelThreshold.Name = "chkUseProjectLevelThreshold"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ctlClassAdvancedOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpClassificationThresholds)
        Me.Name = "ctlClassAdvancedOptions"
        Me.ToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.grpClassificationThresholds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpClassificationThresholds.ResumeLayout(False)
        Me.grpClassificationThresholds.PerformLayout()
        CType(Me.txtTDS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayoutClassification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContentClassification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseProjectLevelThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpClassificationThresholds As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkUseProjectLevelThreshold As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblSelectConfidence As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLayoutClassification As System.Windows.Forms.Label
    Friend WithEvents lblContentClassification As System.Windows.Forms.Label
    Friend WithEvents tbLayoutClassification As Galtarix.Shared.TrackBar
    Friend WithEvents tbContentClassification As Galtarix.Shared.TrackBar
    Friend WithEvents txtLayoutClassification As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtContentClassification As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTDS As System.Windows.Forms.Label
    Friend WithEvents tbTDS As Galtarix.Shared.TrackBar
    Friend WithEvents txtTDS As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cboFieldGroupValue As System.Windows.Forms.ComboBox
    Friend WithEvents lblFieldGroupValue As System.Windows.Forms.Label

End Class
