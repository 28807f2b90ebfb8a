<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgDatabaseSettingsLocalFuzzy
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBoxImportOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LabelFieldDelimiter As System.Windows.Forms.Label
    Friend WithEvents txtFieldDelimiter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelWordSeparation As System.Windows.Forms.Label
    Friend WithEvents LabelCharacterToIgnore As System.Windows.Forms.Label
    Friend WithEvents GroupBoxRecordsPreview As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GroupBoxStringSubstitution As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddSub As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteSub As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtAdditionalDel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDelChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents checkBoxIgnoreCase As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDatabaseSettings_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents checkBoxAutomaticUpdate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnModify As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents checkBoxLoadDatabaseInMemory As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtReplace As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ep1 As System.Windows.Forms.ErrorProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgDatabaseSettingsLocalFuzzy))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuFieldType")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CMenuFieldType")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Field")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Default Field Type", "")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Not present on document", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Default Field Type", "")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Not present on document", "")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Rename Field")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.GroupBoxImportOptions = New Infragistics.Win.Misc.UltraGroupBox
        Me.checkBoxFilteringIsCaseSensitive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.CheckBoxSpaceWordIgnoreChars = New System.Windows.Forms.CheckBox
        Me.CheckBoxSpaceWordDelimiter = New System.Windows.Forms.CheckBox
        Me.CheckBoxTabForWordDelimiter = New System.Windows.Forms.CheckBox
        Me.CheckBoxTabForFieldDelimiter = New System.Windows.Forms.CheckBox
        Me.LabelSpace = New System.Windows.Forms.Label
        Me.LabelTab = New System.Windows.Forms.Label
        Me.checkBoxFirstLineContainsCaption = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtDelChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.LabelCharacterToIgnore = New System.Windows.Forms.Label
        Me.txtAdditionalDel = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.LabelWordSeparation = New System.Windows.Forms.Label
        Me.txtFieldDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.LabelFieldDelimiter = New System.Windows.Forms.Label
        Me.checkBoxIgnoreCase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.GroupBoxRecordsPreview = New Infragistics.Win.Misc.UltraGroupBox
        Me.DataGridViewRecordsPreview = New System.Windows.Forms.DataGridView
        Me.GroupBoxStringSubstitution = New Infragistics.Win.Misc.UltraGroupBox
        Me.DataGridViewSubstitutionPairs = New System.Windows.Forms.DataGridView
        Me.ColumnSearchText = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnReplacementText = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtReplace = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnExport = New Infragistics.Win.Misc.UltraButton
        Me.btnImport = New Infragistics.Win.Misc.UltraButton
        Me.btnModify = New Infragistics.Win.Misc.UltraButton
        Me.btnDeleteSub = New Infragistics.Win.Misc.UltraButton
        Me.btnAddSub = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.checkBoxAutomaticUpdate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.checkBoxLoadDatabaseInMemory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.radioButtonAlgorithmVersion55AndAbove = New System.Windows.Forms.RadioButton
        Me.radioButtonAlgorithmVersion50 = New System.Windows.Forms.RadioButton
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.GroupBoxOptimization = New Infragistics.Win.Misc.UltraGroupBox
        Me.LabelDBProcessingLevel = New System.Windows.Forms.Label
        Me.GroupBoxColumnsConfigurations = New Infragistics.Win.Misc.UltraGroupBox
        Me.DataGridViewColumnConfiguration = New System.Windows.Forms.DataGridView
        Me.ColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Search = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Filter = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ep1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SourceSelectionDialog = New Galtarix.ProjectExtension.ResourceSelector
        Me.pnlWindow = New System.Windows.Forms.Panel
        CType(Me.GroupBoxImportOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxImportOptions.SuspendLayout()
        CType(Me.checkBoxFilteringIsCaseSensitive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkBoxFirstLineContainsCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkBoxIgnoreCase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBoxRecordsPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxRecordsPreview.SuspendLayout()
        CType(Me.DataGridViewRecordsPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBoxStringSubstitution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxStringSubstitution.SuspendLayout()
        CType(Me.DataGridViewSubstitutionPairs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkBoxAutomaticUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkBoxLoadDatabaseInMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBoxOptimization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxOptimization.SuspendLayout()
        CType(Me.GroupBoxColumnsConfigurations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxColumnsConfigurations.SuspendLayout()
        CType(Me.DataGridViewColumnConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWindow.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxImportOptions
        '
        resources.ApplyResources(Me.GroupBoxImportOptions, "GroupBoxImportOptions")
        Me.GroupBoxImportOptions.Controls.Add(Me.checkBoxFilteringIsCaseSensitive)
        Me.GroupBoxImportOptions.Controls.Add(Me.CheckBoxSpaceWordIgnoreChars)
        Me.GroupBoxImportOptions.Controls.Add(Me.CheckBoxSpaceWordDelimiter)
        Me.GroupBoxImportOptions.Controls.Add(Me.CheckBoxTabForWordDelimiter)
        Me.GroupBoxImportOptions.Controls.Add(Me.CheckBoxTabForFieldDelimiter)
        Me.GroupBoxImportOptions.Controls.Add(Me.LabelSpace)
        Me.GroupBoxImportOptions.Controls.Add(Me.LabelTab)
        Me.GroupBoxImportOptions.Controls.Add(Me.checkBoxFirstLineContainsCaption)
        Me.GroupBoxImportOptions.Controls.Add(Me.txtDelChars)
        Me.GroupBoxImportOptions.Controls.Add(Me.LabelCharacterToIgnore)
        Me.GroupBoxImportOptions.Controls.Add(Me.txtAdditionalDel)
        Me.GroupBoxImportOptions.Controls.Add(Me.LabelWordSeparation)
        Me.GroupBoxImportOptions.Controls.Add(Me.txtFieldDelimiter)
        Me.GroupBoxImportOptions.Controls.Add(Me.LabelFieldDelimiter)
        Me.GroupBoxImportOptions.Controls.Add(Me.checkBoxIgnoreCase)
        Me.ep1.SetIconAlignment(Me.GroupBoxImportOptions, CType(resources.GetObject("GroupBoxImportOptions.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.GroupBoxImportOptions.Name = "GroupBoxImportOptions"
        Me.GroupBoxImportOptions.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'checkBoxFilteringIsCaseSensitive
        '
        Me.checkBoxFilteringIsCaseSensitive.BackColor = System.Drawing.Color.Transparent
        Me.checkBoxFilteringIsCaseSensitive.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.checkBoxFilteringIsCaseSensitive, CType(resources.GetObject("checkBoxFilteringIsCaseSensitive.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.checkBoxFilteringIsCaseSensitive, "checkBoxFilteringIsCaseSensitive")
        Me.checkBoxFilteringIsCaseSensitive.Name = "checkBoxFilteringIsCaseSensitive"
        Me.ToolTip1.SetToolTip(Me.checkBoxFilteringIsCaseSensitive, resources.GetString("checkBoxFilteringIsCaseSensitive.ToolTip"))
        '
        'CheckBoxSpaceWordIgnoreChars
        '
        resources.ApplyResources(Me.CheckBoxSpaceWordIgnoreChars, "CheckBoxSpaceWordIgnoreChars")
        Me.CheckBoxSpaceWordIgnoreChars.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.CheckBoxSpaceWordIgnoreChars, CType(resources.GetObject("CheckBoxSpaceWordIgnoreChars.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.CheckBoxSpaceWordIgnoreChars.Name = "CheckBoxSpaceWordIgnoreChars"
        Me.CheckBoxSpaceWordIgnoreChars.UseVisualStyleBackColor = False
        '
        'CheckBoxSpaceWordDelimiter
        '
        resources.ApplyResources(Me.CheckBoxSpaceWordDelimiter, "CheckBoxSpaceWordDelimiter")
        Me.CheckBoxSpaceWordDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.CheckBoxSpaceWordDelimiter, CType(resources.GetObject("CheckBoxSpaceWordDelimiter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.CheckBoxSpaceWordDelimiter.Name = "CheckBoxSpaceWordDelimiter"
        Me.CheckBoxSpaceWordDelimiter.UseVisualStyleBackColor = False
        '
        'CheckBoxTabForWordDelimiter
        '
        resources.ApplyResources(Me.CheckBoxTabForWordDelimiter, "CheckBoxTabForWordDelimiter")
        Me.CheckBoxTabForWordDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.CheckBoxTabForWordDelimiter, CType(resources.GetObject("CheckBoxTabForWordDelimiter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.CheckBoxTabForWordDelimiter.Name = "CheckBoxTabForWordDelimiter"
        Me.CheckBoxTabForWordDelimiter.UseVisualStyleBackColor = False
        '
        'CheckBoxTabForFieldDelimiter
        '
        resources.ApplyResources(Me.CheckBoxTabForFieldDelimiter, "CheckBoxTabForFieldDelimiter")
        Me.CheckBoxTabForFieldDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.CheckBoxTabForFieldDelimiter, CType(resources.GetObject("CheckBoxTabForFieldDelimiter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.CheckBoxTabForFieldDelimiter.Name = "CheckBoxTabForFieldDelimiter"
        Me.CheckBoxTabForFieldDelimiter.UseVisualStyleBackColor = False
        '
        'LabelSpace
        '
        Me.LabelSpace.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.LabelSpace, CType(resources.GetObject("LabelSpace.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelSpace, "LabelSpace")
        Me.LabelSpace.Name = "LabelSpace"
        '
        'LabelTab
        '
        Me.LabelTab.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.LabelTab, CType(resources.GetObject("LabelTab.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelTab, "LabelTab")
        Me.LabelTab.Name = "LabelTab"
        '
        'checkBoxFirstLineContainsCaption
        '
        Me.checkBoxFirstLineContainsCaption.BackColor = System.Drawing.Color.Transparent
        Me.checkBoxFirstLineContainsCaption.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.checkBoxFirstLineContainsCaption, CType(resources.GetObject("checkBoxFirstLineContainsCaption.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.checkBoxFirstLineContainsCaption, "checkBoxFirstLineContainsCaption")
        Me.checkBoxFirstLineContainsCaption.Name = "checkBoxFirstLineContainsCaption"
        '
        'txtDelChars
        '
        resources.ApplyResources(Me.txtDelChars, "txtDelChars")
        Me.ep1.SetIconAlignment(Me.txtDelChars, CType(resources.GetObject("txtDelChars.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.txtDelChars.Name = "txtDelChars"
        Me.ToolTip1.SetToolTip(Me.txtDelChars, resources.GetString("txtDelChars.ToolTip"))
        '
        'LabelCharacterToIgnore
        '
        Me.LabelCharacterToIgnore.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.LabelCharacterToIgnore, CType(resources.GetObject("LabelCharacterToIgnore.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelCharacterToIgnore, "LabelCharacterToIgnore")
        Me.LabelCharacterToIgnore.Name = "LabelCharacterToIgnore"
        '
        'txtAdditionalDel
        '
        resources.ApplyResources(Me.txtAdditionalDel, "txtAdditionalDel")
        Me.ep1.SetIconAlignment(Me.txtAdditionalDel, CType(resources.GetObject("txtAdditionalDel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.txtAdditionalDel.Name = "txtAdditionalDel"
        Me.ToolTip1.SetToolTip(Me.txtAdditionalDel, resources.GetString("txtAdditionalDel.ToolTip"))
        '
        'LabelWordSeparation
        '
        Me.LabelWordSeparation.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.LabelWordSeparation, CType(resources.GetObject("LabelWordSeparation.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelWordSeparation, "LabelWordSeparation")
        Me.LabelWordSeparation.Name = "LabelWordSeparation"
        '
        'txtFieldDelimiter
        '
        resources.ApplyResources(Me.txtFieldDelimiter, "txtFieldDelimiter")
        Me.ep1.SetIconAlignment(Me.txtFieldDelimiter, CType(resources.GetObject("txtFieldDelimiter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.txtFieldDelimiter.Name = "txtFieldDelimiter"
        Me.ToolTip1.SetToolTip(Me.txtFieldDelimiter, resources.GetString("txtFieldDelimiter.ToolTip"))
        '
        'LabelFieldDelimiter
        '
        Me.LabelFieldDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.LabelFieldDelimiter, CType(resources.GetObject("LabelFieldDelimiter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelFieldDelimiter, "LabelFieldDelimiter")
        Me.LabelFieldDelimiter.Name = "LabelFieldDelimiter"
        '
        'checkBoxIgnoreCase
        '
        Me.checkBoxIgnoreCase.BackColor = System.Drawing.Color.Transparent
        Me.checkBoxIgnoreCase.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.checkBoxIgnoreCase, CType(resources.GetObject("checkBoxIgnoreCase.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.checkBoxIgnoreCase, "checkBoxIgnoreCase")
        Me.checkBoxIgnoreCase.Name = "checkBoxIgnoreCase"
        Me.ToolTip1.SetToolTip(Me.checkBoxIgnoreCase, resources.GetString("checkBoxIgnoreCase.ToolTip"))
        '
        'GroupBoxRecordsPreview
        '
        resources.ApplyResources(Me.GroupBoxRecordsPreview, "GroupBoxRecordsPreview")
        Me.GroupBoxRecordsPreview.Controls.Add(Me.DataGridViewRecordsPreview)
        Me.ep1.SetIconAlignment(Me.GroupBoxRecordsPreview, CType(resources.GetObject("GroupBoxRecordsPreview.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.GroupBoxRecordsPreview.Name = "GroupBoxRecordsPreview"
        Me.ToolTip1.SetToolTip(Me.GroupBoxRecordsPreview, resources.GetString("GroupBoxRecordsPreview.ToolTip"))
        Me.GroupBoxRecordsPreview.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'DataGridViewRecordsPreview
        '
        Me.DataGridViewRecordsPreview.AllowUserToAddRows = False
        Me.DataGridViewRecordsPreview.AllowUserToDeleteRows = False
        Me.DataGridViewRecordsPreview.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridViewRecordsPreview.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridViewRecordsPreview.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridViewRecordsPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridViewRecordsPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridViewRecordsPreview, "DataGridViewRecordsPreview")
        Me.ep1.SetIconAlignment(Me.DataGridViewRecordsPreview, CType(resources.GetObject("DataGridViewRecordsPreview.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DataGridViewRecordsPreview.Name = "DataGridViewRecordsPreview"
        Me.DataGridViewRecordsPreview.ReadOnly = True
        Me.DataGridViewRecordsPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewRecordsPreview.TabStop = False
        '
        'GroupBoxStringSubstitution
        '
        resources.ApplyResources(Me.GroupBoxStringSubstitution, "GroupBoxStringSubstitution")
        Me.GroupBoxStringSubstitution.Controls.Add(Me.DataGridViewSubstitutionPairs)
        Me.GroupBoxStringSubstitution.Controls.Add(Me.txtReplace)
        Me.GroupBoxStringSubstitution.Controls.Add(Me.txtSearch)
        Me.GroupBoxStringSubstitution.Controls.Add(Me.btnExport)
        Me.GroupBoxStringSubstitution.Controls.Add(Me.btnImport)
        Me.GroupBoxStringSubstitution.Controls.Add(Me.btnModify)
        Me.GroupBoxStringSubstitution.Controls.Add(Me.btnDeleteSub)
        Me.GroupBoxStringSubstitution.Controls.Add(Me.btnAddSub)
        Me.ep1.SetIconAlignment(Me.GroupBoxStringSubstitution, CType(resources.GetObject("GroupBoxStringSubstitution.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.GroupBoxStringSubstitution.Name = "GroupBoxStringSubstitution"
        Me.GroupBoxStringSubstitution.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'DataGridViewSubstitutionPairs
        '
        Me.DataGridViewSubstitutionPairs.AllowUserToAddRows = False
        Me.DataGridViewSubstitutionPairs.AllowUserToDeleteRows = False
        Me.DataGridViewSubstitutionPairs.AllowUserToResizeColumns = False
        Me.DataGridViewSubstitutionPairs.AllowUserToResizeRows = False
        resources.ApplyResources(Me.DataGridViewSubstitutionPairs, "DataGridViewSubstitutionPairs")
        Me.DataGridViewSubstitutionPairs.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewSubstitutionPairs.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridViewSubstitutionPairs.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewSubstitutionPairs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSubstitutionPairs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnSearchText, Me.ColumnReplacementText})
        Me.ep1.SetIconAlignment(Me.DataGridViewSubstitutionPairs, CType(resources.GetObject("DataGridViewSubstitutionPairs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DataGridViewSubstitutionPairs.Name = "DataGridViewSubstitutionPairs"
        Me.DataGridViewSubstitutionPairs.ReadOnly = True
        Me.DataGridViewSubstitutionPairs.RowHeadersVisible = False
        Me.DataGridViewSubstitutionPairs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ColumnSearchText
        '
        resources.ApplyResources(Me.ColumnSearchText, "ColumnSearchText")
        Me.ColumnSearchText.Name = "ColumnSearchText"
        Me.ColumnSearchText.ReadOnly = True
        '
        'ColumnReplacementText
        '
        resources.ApplyResources(Me.ColumnReplacementText, "ColumnReplacementText")
        Me.ColumnReplacementText.Name = "ColumnReplacementText"
        Me.ColumnReplacementText.ReadOnly = True
        '
        'txtReplace
        '
        resources.ApplyResources(Me.txtReplace, "txtReplace")
        Me.ep1.SetIconAlignment(Me.txtReplace, CType(resources.GetObject("txtReplace.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.txtReplace.Name = "txtReplace"
        Me.ToolTip1.SetToolTip(Me.txtReplace, resources.GetString("txtReplace.ToolTip"))
        '
        'txtSearch
        '
        resources.ApplyResources(Me.txtSearch, "txtSearch")
        Me.ep1.SetIconAlignment(Me.txtSearch, CType(resources.GetObject("txtSearch.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.txtSearch.Name = "txtSearch"
        Me.ToolTip1.SetToolTip(Me.txtSearch, resources.GetString("txtSearch.ToolTip"))
        '
        'btnExport
        '
        resources.ApplyResources(Me.btnExport, "btnExport")
        Me.btnExport.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.btnExport, CType(resources.GetObject("btnExport.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnExport.Name = "btnExport"
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Me.btnImport.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.btnImport, CType(resources.GetObject("btnImport.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnImport.Name = "btnImport"
        '
        'btnModify
        '
        resources.ApplyResources(Me.btnModify, "btnModify")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.btnModify.Appearance = Appearance1
        Me.btnModify.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.btnModify, CType(resources.GetObject("btnModify.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnModify.Name = "btnModify"
        Me.ToolTip1.SetToolTip(Me.btnModify, resources.GetString("btnModify.ToolTip"))
        '
        'btnDeleteSub
        '
        resources.ApplyResources(Me.btnDeleteSub, "btnDeleteSub")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.btnDeleteSub.Appearance = Appearance2
        Me.btnDeleteSub.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.btnDeleteSub, CType(resources.GetObject("btnDeleteSub.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnDeleteSub.Name = "btnDeleteSub"
        Me.ToolTip1.SetToolTip(Me.btnDeleteSub, resources.GetString("btnDeleteSub.ToolTip"))
        '
        'btnAddSub
        '
        resources.ApplyResources(Me.btnAddSub, "btnAddSub")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnAddSub.Appearance = Appearance3
        Me.btnAddSub.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.btnAddSub, CType(resources.GetObject("btnAddSub.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnAddSub.Name = "btnAddSub"
        Me.ToolTip1.SetToolTip(Me.btnAddSub, resources.GetString("btnAddSub.ToolTip"))
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.ep1.SetIconAlignment(Me.btnOK, CType(resources.GetObject("btnOK.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ep1.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnCancel.Name = "btnCancel"
        '
        'checkBoxAutomaticUpdate
        '
        Me.checkBoxAutomaticUpdate.BackColor = System.Drawing.Color.Transparent
        Me.checkBoxAutomaticUpdate.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.checkBoxAutomaticUpdate, CType(resources.GetObject("checkBoxAutomaticUpdate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.checkBoxAutomaticUpdate, "checkBoxAutomaticUpdate")
        Me.checkBoxAutomaticUpdate.Name = "checkBoxAutomaticUpdate"
        Me.ToolTip1.SetToolTip(Me.checkBoxAutomaticUpdate, resources.GetString("checkBoxAutomaticUpdate.ToolTip"))
        '
        'checkBoxLoadDatabaseInMemory
        '
        Me.checkBoxLoadDatabaseInMemory.BackColor = System.Drawing.Color.Transparent
        Me.checkBoxLoadDatabaseInMemory.BackColorInternal = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.checkBoxLoadDatabaseInMemory, CType(resources.GetObject("checkBoxLoadDatabaseInMemory.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.checkBoxLoadDatabaseInMemory, "checkBoxLoadDatabaseInMemory")
        Me.checkBoxLoadDatabaseInMemory.Name = "checkBoxLoadDatabaseInMemory"
        Me.ToolTip1.SetToolTip(Me.checkBoxLoadDatabaseInMemory, resources.GetString("checkBoxLoadDatabaseInMemory.ToolTip"))
        '
        'radioButtonAlgorithmVersion55AndAbove
        '
        Me.radioButtonAlgorithmVersion55AndAbove.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.radioButtonAlgorithmVersion55AndAbove, CType(resources.GetObject("radioButtonAlgorithmVersion55AndAbove.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.radioButtonAlgorithmVersion55AndAbove, "radioButtonAlgorithmVersion55AndAbove")
        Me.radioButtonAlgorithmVersion55AndAbove.Name = "radioButtonAlgorithmVersion55AndAbove"
        Me.radioButtonAlgorithmVersion55AndAbove.UseVisualStyleBackColor = False
        '
        'radioButtonAlgorithmVersion50
        '
        Me.radioButtonAlgorithmVersion50.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.radioButtonAlgorithmVersion50, CType(resources.GetObject("radioButtonAlgorithmVersion50.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.radioButtonAlgorithmVersion50, "radioButtonAlgorithmVersion50")
        Me.radioButtonAlgorithmVersion50.Name = "radioButtonAlgorithmVersion50"
        Me.radioButtonAlgorithmVersion50.UseVisualStyleBackColor = False
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Left
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ep1.SetIconAlignment(Me._frmDatabaseSettings_Toolbars_Dock_Area_Left, CType(resources.GetObject("_frmDatabaseSettings_Toolbars_Dock_Area_Left.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Left, "_frmDatabaseSettings_Toolbars_Dock_Area_Left")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Left"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1})
        UltraToolbar1.ShowInToolbarList = False
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        UltraToolbar1.Visible = False
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        resources.ApplyResources(PopupMenuTool2.SharedPropsInternal, "PopupMenuTool2.SharedPropsInternal")
        PopupMenuTool2.SharedPropsInternal.Visible = False
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, StateButtonTool1, StateButtonTool2})
        PopupMenuTool2.ForceApplyResources = "SharedPropsInternal"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "|FontData"
        StateButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        resources.ApplyResources(StateButtonTool3.SharedPropsInternal, "StateButtonTool3.SharedPropsInternal")
        StateButtonTool3.ForceApplyResources = "SharedPropsInternal"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        StateButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        resources.ApplyResources(StateButtonTool4.SharedPropsInternal, "StateButtonTool4.SharedPropsInternal")
        StateButtonTool4.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(ButtonTool2.SharedPropsInternal, "ButtonTool2.SharedPropsInternal")
        ButtonTool2.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, StateButtonTool3, StateButtonTool4, ButtonTool2})
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Right
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ep1.SetIconAlignment(Me._frmDatabaseSettings_Toolbars_Dock_Area_Right, CType(resources.GetObject("_frmDatabaseSettings_Toolbars_Dock_Area_Right.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Right, "_frmDatabaseSettings_Toolbars_Dock_Area_Right")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Right"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Top
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ep1.SetIconAlignment(Me._frmDatabaseSettings_Toolbars_Dock_Area_Top, CType(resources.GetObject("_frmDatabaseSettings_Toolbars_Dock_Area_Top.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Top, "_frmDatabaseSettings_Toolbars_Dock_Area_Top")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Top"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDatabaseSettings_Toolbars_Dock_Area_Bottom
        '
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ep1.SetIconAlignment(Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom, CType(resources.GetObject("_frmDatabaseSettings_Toolbars_Dock_Area_Bottom.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom, "_frmDatabaseSettings_Toolbars_Dock_Area_Bottom")
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.Name = "_frmDatabaseSettings_Toolbars_Dock_Area_Bottom"
        Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.btnHelp.Appearance = Appearance4
        Me.ep1.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btnHelp.Name = "btnHelp"
        '
        'GroupBoxOptimization
        '
        resources.ApplyResources(Me.GroupBoxOptimization, "GroupBoxOptimization")
        Me.GroupBoxOptimization.Controls.Add(Me.LabelDBProcessingLevel)
        Me.GroupBoxOptimization.Controls.Add(Me.radioButtonAlgorithmVersion55AndAbove)
        Me.GroupBoxOptimization.Controls.Add(Me.radioButtonAlgorithmVersion50)
        Me.GroupBoxOptimization.Controls.Add(Me.checkBoxLoadDatabaseInMemory)
        Me.GroupBoxOptimization.Controls.Add(Me.checkBoxAutomaticUpdate)
        Me.ep1.SetIconAlignment(Me.GroupBoxOptimization, CType(resources.GetObject("GroupBoxOptimization.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.GroupBoxOptimization.Name = "GroupBoxOptimization"
        Me.GroupBoxOptimization.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'LabelDBProcessingLevel
        '
        Me.LabelDBProcessingLevel.BackColor = System.Drawing.Color.Transparent
        Me.ep1.SetIconAlignment(Me.LabelDBProcessingLevel, CType(resources.GetObject("LabelDBProcessingLevel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelDBProcessingLevel, "LabelDBProcessingLevel")
        Me.LabelDBProcessingLevel.Name = "LabelDBProcessingLevel"
        '
        'GroupBoxColumnsConfigurations
        '
        resources.ApplyResources(Me.GroupBoxColumnsConfigurations, "GroupBoxColumnsConfigurations")
        Me.GroupBoxColumnsConfigurations.Controls.Add(Me.DataGridViewColumnConfiguration)
        Me.ep1.SetIconAlignment(Me.GroupBoxColumnsConfigurations, CType(resources.GetObject("GroupBoxColumnsConfigurations.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.GroupBoxColumnsConfigurations.Name = "GroupBoxColumnsConfigurations"
        Me.GroupBoxColumnsConfigurations.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'DataGridViewColumnConfiguration
        '
        Me.DataGridViewColumnConfiguration.AllowUserToAddRows = False
        Me.DataGridViewColumnConfiguration.AllowUserToDeleteRows = False
        Me.DataGridViewColumnConfiguration.AllowUserToResizeColumns = False
        Me.DataGridViewColumnConfiguration.AllowUserToResizeRows = False
        Me.DataGridViewColumnConfiguration.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewColumnConfiguration.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridViewColumnConfiguration.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridViewColumnConfiguration.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewColumnConfiguration.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnName, Me.Search, Me.Filter})
        resources.ApplyResources(Me.DataGridViewColumnConfiguration, "DataGridViewColumnConfiguration")
        Me.DataGridViewColumnConfiguration.GridColor = System.Drawing.SystemColors.Control
        Me.ep1.SetIconAlignment(Me.DataGridViewColumnConfiguration, CType(resources.GetObject("DataGridViewColumnConfiguration.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DataGridViewColumnConfiguration.Name = "DataGridViewColumnConfiguration"
        Me.DataGridViewColumnConfiguration.RowHeadersVisible = False
        Me.DataGridViewColumnConfiguration.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewColumnConfiguration.StandardTab = True
        '
        'ColumnName
        '
        Me.ColumnName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.ColumnName, "ColumnName")
        Me.ColumnName.Name = "ColumnName"
        Me.ColumnName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Search
        '
        Me.Search.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.Search, "Search")
        Me.Search.Name = "Search"
        '
        'Filter
        '
        Me.Filter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.Filter, "Filter")
        Me.Filter.Name = "Filter"
        '
        'ep1
        '
        Me.ep1.ContainerControl = Me
        resources.ApplyResources(Me.ep1, "ep1")
        '
        'SourceSelectionDialog
        '
        resources.ApplyResources(Me.SourceSelectionDialog, "SourceSelectionDialog")
        Me.ep1.SetIconAlignment(Me.SourceSelectionDialog, CType(resources.GetObject("SourceSelectionDialog.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.SourceSelectionDialog.Name = "SourceSelectionDialog"
        '
        'pnlWindow
        '
        Me.pnlWindow.Controls.Add(Me.btnHelp)
        Me.pnlWindow.Controls.Add(Me.btnCancel)
        Me.pnlWindow.Controls.Add(Me.btnOK)
        Me.pnlWindow.Controls.Add(Me.GroupBoxColumnsConfigurations)
        Me.pnlWindow.Controls.Add(Me.GroupBoxImportOptions)
        Me.pnlWindow.Controls.Add(Me.GroupBoxOptimization)
        Me.pnlWindow.Controls.Add(Me.GroupBoxStringSubstitution)
        Me.pnlWindow.Controls.Add(Me.GroupBoxRecordsPreview)
        Me.pnlWindow.Controls.Add(Me.SourceSelectionDialog)
        resources.ApplyResources(Me.pnlWindow, "pnlWindow")
        Me.pnlWindow.Name = "pnlWindow"
        '
        'dlgDatabaseSettingsLocalFuzzy
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.pnlWindow)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmDatabaseSettings_Toolbars_Dock_Area_Top)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgDatabaseSettingsLocalFuzzy"
        Me.ShowInTaskbar = False
        CType(Me.GroupBoxImportOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxImportOptions.ResumeLayout(False)
        Me.GroupBoxImportOptions.PerformLayout()
        CType(Me.checkBoxFilteringIsCaseSensitive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkBoxFirstLineContainsCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkBoxIgnoreCase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBoxRecordsPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxRecordsPreview.ResumeLayout(False)
        CType(Me.DataGridViewRecordsPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBoxStringSubstitution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxStringSubstitution.ResumeLayout(False)
        CType(Me.DataGridViewSubstitutionPairs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkBoxAutomaticUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkBoxLoadDatabaseInMemory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBoxOptimization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxOptimization.ResumeLayout(False)
        CType(Me.GroupBoxColumnsConfigurations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxColumnsConfigurations.ResumeLayout(False)
        CType(Me.DataGridViewColumnConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWindow.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxOptimization As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents radioButtonAlgorithmVersion55AndAbove As System.Windows.Forms.RadioButton
    Friend WithEvents radioButtonAlgorithmVersion50 As System.Windows.Forms.RadioButton
    Friend WithEvents LabelDBProcessingLevel As System.Windows.Forms.Label
    Friend WithEvents LabelTab As System.Windows.Forms.Label
    Friend WithEvents LabelSpace As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSpaceWordIgnoreChars As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSpaceWordDelimiter As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTabForWordDelimiter As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTabForFieldDelimiter As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxColumnsConfigurations As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents DataGridViewColumnConfiguration As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewRecordsPreview As System.Windows.Forms.DataGridView
    Friend WithEvents SourceSelectionDialog As ResourceSelector
    Friend WithEvents DataGridViewSubstitutionPairs As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Search As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Filter As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnSearchText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnReplacementText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents checkBoxFilteringIsCaseSensitive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents checkBoxFirstLineContainsCaption As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlWindow As System.Windows.Forms.Panel
End Class
