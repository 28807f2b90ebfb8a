<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class ctlDBLocatorProp
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
      MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbMinConf As Galtarix.Shared.TrackBar
    Friend WithEvents txtMinConf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblMaxAlternatives As System.Windows.Forms.Label
    Friend WithEvents lblMinConfidence As System.Windows.Forms.Label
    Friend WithEvents comboboxDatabaseForLocator As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblExistingDatabase As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnShowDbSettings As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblOwnDatabase As System.Windows.Forms.Label
    Friend WithEvents cmbOwnRecords As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents nudMaxAlternatives As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents grpDatabase As Infragistics.Win.Misc.UltraGroupBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDBLocatorProp))
    Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
    Me.MaxNumeralConcatenationDistanceEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
    Me.lblMaxDistanceForNumberConcatenation = New System.Windows.Forms.Label()
    Me.lblOptimization = New System.Windows.Forms.Label()
    Me.rbOptForPerf = New System.Windows.Forms.RadioButton()
    Me.rbOptForAcc = New System.Windows.Forms.RadioButton()
    Me.tbPenalty = New Galtarix.Shared.TrackBar()
    Me.txtPenalty = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
    Me.lblPenaltyForEmptyFields = New System.Windows.Forms.Label()
    Me.nudMaxAlternatives = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
    Me.tbMinConf = New Galtarix.Shared.TrackBar()
    Me.txtMinConf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
    Me.lblMaxAlternatives = New System.Windows.Forms.Label()
    Me.lblMinConfidence = New System.Windows.Forms.Label()
    Me.comboboxDatabaseForLocator = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
    Me.lblExistingDatabase = New System.Windows.Forms.Label()
    Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
    Me.btnShowDbSettings = New Infragistics.Win.Misc.UltraButton()
    Me.lblOwnDatabase = New System.Windows.Forms.Label()
    Me.cmbOwnRecords = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
    Me.grpDatabase = New Infragistics.Win.Misc.UltraGroupBox()
    Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
    CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    CType(Me.MaxNumeralConcatenationDistanceEditor, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtPenalty, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nudMaxAlternatives, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.comboboxDatabaseForLocator, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmbOwnRecords, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpDatabase.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox1
    '
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.Controls.Add(Me.MaxNumeralConcatenationDistanceEditor)
    Me.GroupBox1.Controls.Add(Me.lblMaxDistanceForNumberConcatenation)
    Me.GroupBox1.Controls.Add(Me.lblOptimization)
    Me.GroupBox1.Controls.Add(Me.rbOptForPerf)
    Me.GroupBox1.Controls.Add(Me.rbOptForAcc)
    Me.GroupBox1.Controls.Add(Me.tbPenalty)
    Me.GroupBox1.Controls.Add(Me.txtPenalty)
    Me.GroupBox1.Controls.Add(Me.lblPenaltyForEmptyFields)
    Me.GroupBox1.Controls.Add(Me.nudMaxAlternatives)
    Me.GroupBox1.Controls.Add(Me.tbMinConf)
    Me.GroupBox1.Controls.Add(Me.txtMinConf)
    Me.GroupBox1.Controls.Add(Me.lblMaxAlternatives)
    Me.GroupBox1.Controls.Add(Me.lblMinConfidence)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
    '
    'MaxNumeralConcatenationDistanceEditor
    '
    resources.ApplyResources(Me.MaxNumeralConcatenationDistanceEditor, "MaxNumeralConcatenationDistanceEditor")
    Me.MaxNumeralConcatenationDistanceEditor.MaskInput = "{LOC}nn.n"
    Me.MaxNumeralConcatenationDistanceEditor.MaxValue = 100
    Me.MaxNumeralConcatenationDistanceEditor.MinValue = 0
    Me.MaxNumeralConcatenationDistanceEditor.Name = "MaxNumeralConcatenationDistanceEditor"
    Me.MaxNumeralConcatenationDistanceEditor.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
    Me.MaxNumeralConcatenationDistanceEditor.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.MaxNumeralConcatenationDistanceEditor.SpinButtonDisplayStyle = CType(1, Infragistics.Win.ButtonDisplayStyle)
    Me.MaxNumeralConcatenationDistanceEditor.Value = 10.0R
    '
    'lblMaxDistanceForNumberConcatenation
    '
    Me.lblMaxDistanceForNumberConcatenation.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblMaxDistanceForNumberConcatenation, "lblMaxDistanceForNumberConcatenation")
    Me.lblMaxDistanceForNumberConcatenation.Name = "lblMaxDistanceForNumberConcatenation"
    '
    'lblOptimization
    '
    Me.lblOptimization.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblOptimization, "lblOptimization")
    Me.lblOptimization.Name = "lblOptimization"
    '
    'rbOptForPerf
    '
    resources.ApplyResources(Me.rbOptForPerf, "rbOptForPerf")
    Me.rbOptForPerf.BackColor = System.Drawing.Color.Transparent
    Me.rbOptForPerf.Checked = True
    Me.rbOptForPerf.Name = "rbOptForPerf"
    Me.rbOptForPerf.TabStop = True
    Me.rbOptForPerf.UseVisualStyleBackColor = False
    '
    'rbOptForAcc
    '
    resources.ApplyResources(Me.rbOptForAcc, "rbOptForAcc")
    Me.rbOptForAcc.BackColor = System.Drawing.Color.Transparent
    Me.rbOptForAcc.Name = "rbOptForAcc"
    Me.rbOptForAcc.UseVisualStyleBackColor = False
    '
    'tbPenalty
    '
    Me.tbPenalty.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.tbPenalty, "tbPenalty")
    Me.tbPenalty.LargeChange = 10
    Me.tbPenalty.Maximum = 100
    Me.tbPenalty.Name = "tbPenalty"
    Me.tbPenalty.TickFrequency = 10
    '
    'txtPenalty
    '
    resources.ApplyResources(Me.txtPenalty, "txtPenalty")
    Me.txtPenalty.Name = "txtPenalty"
    '
    'lblPenaltyForEmptyFields
    '
    Me.lblPenaltyForEmptyFields.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblPenaltyForEmptyFields, "lblPenaltyForEmptyFields")
    Me.lblPenaltyForEmptyFields.Name = "lblPenaltyForEmptyFields"
    '
    'nudMaxAlternatives
    '
    resources.ApplyResources(Me.nudMaxAlternatives, "nudMaxAlternatives")
    Me.nudMaxAlternatives.MaskInput = "nnn"
    Me.nudMaxAlternatives.MaxValue = 100
    Me.nudMaxAlternatives.MinValue = 1
    Me.nudMaxAlternatives.Name = "nudMaxAlternatives"
    Me.nudMaxAlternatives.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.nudMaxAlternatives.SpinButtonDisplayStyle = CType(1, Infragistics.Win.ButtonDisplayStyle)
    Me.nudMaxAlternatives.Value = 10
    '
    'tbMinConf
    '
    Me.tbMinConf.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.tbMinConf, "tbMinConf")
    Me.tbMinConf.LargeChange = 10
    Me.tbMinConf.Maximum = 100
    Me.tbMinConf.Name = "tbMinConf"
    Me.tbMinConf.TickFrequency = 10
    '
    'txtMinConf
    '
    resources.ApplyResources(Me.txtMinConf, "txtMinConf")
    Me.txtMinConf.Name = "txtMinConf"
    '
    'lblMaxAlternatives
    '
    Me.lblMaxAlternatives.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblMaxAlternatives, "lblMaxAlternatives")
    Me.lblMaxAlternatives.Name = "lblMaxAlternatives"
    '
    'lblMinConfidence
    '
    Me.lblMinConfidence.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblMinConfidence, "lblMinConfidence")
    Me.lblMinConfidence.Name = "lblMinConfidence"
    '
    'comboboxDatabaseForLocator
    '
    resources.ApplyResources(Me.comboboxDatabaseForLocator, "comboboxDatabaseForLocator")
    Me.comboboxDatabaseForLocator.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
    Me.comboboxDatabaseForLocator.MaxLength = 0
    Me.comboboxDatabaseForLocator.Name = "comboboxDatabaseForLocator"
    '
    'lblExistingDatabase
    '
    Me.lblExistingDatabase.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblExistingDatabase, "lblExistingDatabase")
    Me.lblExistingDatabase.Name = "lblExistingDatabase"
    '
    'ErrorProvider1
    '
    Me.ErrorProvider1.ContainerControl = Me
    resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
    '
    'btnShowDbSettings
    '
    resources.ApplyResources(Me.btnShowDbSettings, "btnShowDbSettings")
    Me.btnShowDbSettings.Name = "btnShowDbSettings"
    Me.btnShowDbSettings.Tag = ""
    '
    'lblOwnDatabase
    '
    Me.lblOwnDatabase.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblOwnDatabase, "lblOwnDatabase")
    Me.lblOwnDatabase.Name = "lblOwnDatabase"
    '
    'cmbOwnRecords
    '
    Me.cmbOwnRecords.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
    resources.ApplyResources(Me.cmbOwnRecords, "cmbOwnRecords")
    Me.cmbOwnRecords.MaxLength = 0
    Me.cmbOwnRecords.Name = "cmbOwnRecords"
    '
    'grpDatabase
    '
    resources.ApplyResources(Me.grpDatabase, "grpDatabase")
    Me.grpDatabase.Controls.Add(Me.comboboxDatabaseForLocator)
    Me.grpDatabase.Controls.Add(Me.cmbOwnRecords)
    Me.grpDatabase.Controls.Add(Me.lblExistingDatabase)
    Me.grpDatabase.Controls.Add(Me.lblOwnDatabase)
    Me.grpDatabase.Controls.Add(Me.btnShowDbSettings)
    Me.grpDatabase.Name = "grpDatabase"
    Me.grpDatabase.ViewStyle = CType(2, Infragistics.Win.Misc.GroupBoxViewStyle)
    '
    'UltraToolTipManager
    '
    Me.UltraToolTipManager.ContainingControl = Me
    Me.UltraToolTipManager.DisplayStyle = CType(3, Infragistics.Win.ToolTipDisplayStyle)
    '
    'ctlDBLocatorProp
    '
    Me.Controls.Add(Me.grpDatabase)
    Me.Controls.Add(Me.GroupBox1)
    Me.MinimumSize = New System.Drawing.Size(505, 336)
    Me.Name = "ctlDBLocatorProp"
    resources.ApplyResources(Me, "$this")
    CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.MaxNumeralConcatenationDistanceEditor, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtPenalty, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nudMaxAlternatives, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtMinConf, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.comboboxDatabaseForLocator, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmbOwnRecords, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpDatabase, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpDatabase.ResumeLayout(False)
    Me.grpDatabase.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tbPenalty As Galtarix.Shared.TrackBar
  Friend WithEvents txtPenalty As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents lblPenaltyForEmptyFields As System.Windows.Forms.Label
  Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
  Friend WithEvents rbOptForPerf As System.Windows.Forms.RadioButton
  Friend WithEvents rbOptForAcc As System.Windows.Forms.RadioButton
  Friend WithEvents lblOptimization As System.Windows.Forms.Label
  Friend WithEvents lblMaxDistanceForNumberConcatenation As System.Windows.Forms.Label
  Friend WithEvents MaxNumeralConcatenationDistanceEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor

End Class
