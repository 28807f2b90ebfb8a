<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAdvancedOnlineLearning
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAdvancedOnlineLearning))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("#")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Reason")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Localization", 0)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("#")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Reason")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.chkEnableExtractionOnlineLearningInServer = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbGroup = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.nudMaxDocCount = New System.Windows.Forms.NumericUpDown()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.GroupBoxGeneralSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkEnableClassificationOnlineLearning = New System.Windows.Forms.CheckBox()
        Me.chkEnableProblemReporting = New System.Windows.Forms.CheckBox()
        Me.chkEnableExtractionOnlineLearning = New System.Windows.Forms.CheckBox()
        Me.groupBoxExtractionOnlineLearningSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkAutomaticTrainingAfterValidation = New System.Windows.Forms.CheckBox()
        Me.groupBoxProblemReportingSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gridComments = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraDataSource1 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.btnMoveUp = New Infragistics.Win.Misc.UltraButton()
        Me.btnMoveDown = New Infragistics.Win.Misc.UltraButton()
        Me.btnEdit = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.chkAllowCustomComment = New System.Windows.Forms.CheckBox()
        Me.groupBoxClassificationOnlineLearningSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblCollectedDocuments = New System.Windows.Forms.Label()
        Me.nudCollectedDocuments = New System.Windows.Forms.NumericUpDown()
        Me.nudClsMaxDocCount = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkEnableDynamicClassifiers = New System.Windows.Forms.CheckBox()
        Me.DynamicClassifiersWarningProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.cmbGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaxDocCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBoxGeneralSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxGeneralSettings.SuspendLayout()
        CType(Me.groupBoxExtractionOnlineLearningSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBoxExtractionOnlineLearningSettings.SuspendLayout()
        CType(Me.groupBoxProblemReportingSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBoxProblemReportingSettings.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.gridComments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupBoxClassificationOnlineLearningSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBoxClassificationOnlineLearningSettings.SuspendLayout()
        CType(Me.nudCollectedDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudClsMaxDocCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DynamicClassifiersWarningProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkEnableExtractionOnlineLearningInServer
        '
        resources.ApplyResources(Me.chkEnableExtractionOnlineLearningInServer, "chkEnableExtractionOnlineLearningInServer")
        Me.chkEnableExtractionOnlineLearningInServer.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.chkEnableExtractionOnlineLearningInServer, resources.GetString("chkEnableExtractionOnlineLearningInServer.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.chkEnableExtractionOnlineLearningInServer, CType(resources.GetObject("chkEnableExtractionOnlineLearningInServer.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.chkEnableExtractionOnlineLearningInServer, CType(resources.GetObject("chkEnableExtractionOnlineLearningInServer.IconPadding"), Integer))
        Me.chkEnableExtractionOnlineLearningInServer.Name = "chkEnableExtractionOnlineLearningInServer"
        Me.chkEnableExtractionOnlineLearningInServer.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"), Integer))
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnOK, resources.GetString("btnOK.Error"))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnOK, CType(resources.GetObject("btnOK.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnOK, CType(resources.GetObject("btnOK.IconPadding"), Integer))
        Me.btnOK.Name = "btnOK"
        '
        'cmbGroup
        '
        resources.ApplyResources(Me.cmbGroup, "cmbGroup")
        Me.cmbGroup.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.DynamicClassifiersWarningProvider.SetError(Me.cmbGroup, resources.GetString("cmbGroup.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.cmbGroup, CType(resources.GetObject("cmbGroup.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.cmbGroup, CType(resources.GetObject("cmbGroup.IconPadding"), Integer))
        Me.cmbGroup.Name = "cmbGroup"
        '
        'nudMaxDocCount
        '
        resources.ApplyResources(Me.nudMaxDocCount, "nudMaxDocCount")
        Me.DynamicClassifiersWarningProvider.SetError(Me.nudMaxDocCount, resources.GetString("nudMaxDocCount.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.nudMaxDocCount, CType(resources.GetObject("nudMaxDocCount.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.nudMaxDocCount, CType(resources.GetObject("nudMaxDocCount.IconPadding"), Integer))
        Me.nudMaxDocCount.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nudMaxDocCount.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudMaxDocCount.Name = "nudMaxDocCount"
        Me.nudMaxDocCount.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance1
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnHelp, resources.GetString("btnHelp.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnHelp, CType(resources.GetObject("btnHelp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnHelp, CType(resources.GetObject("btnHelp.IconPadding"), Integer))
        Me.btnHelp.Name = "btnHelp"
        '
        'GroupBoxGeneralSettings
        '
        resources.ApplyResources(Me.GroupBoxGeneralSettings, "GroupBoxGeneralSettings")
        Me.GroupBoxGeneralSettings.Controls.Add(Me.chkEnableClassificationOnlineLearning)
        Me.GroupBoxGeneralSettings.Controls.Add(Me.chkEnableProblemReporting)
        Me.GroupBoxGeneralSettings.Controls.Add(Me.cmbGroup)
        Me.GroupBoxGeneralSettings.Controls.Add(Me.chkEnableExtractionOnlineLearning)
        Me.GroupBoxGeneralSettings.Controls.Add(Me.Label1)
        Me.DynamicClassifiersWarningProvider.SetError(Me.GroupBoxGeneralSettings, resources.GetString("GroupBoxGeneralSettings.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.GroupBoxGeneralSettings, CType(resources.GetObject("GroupBoxGeneralSettings.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.GroupBoxGeneralSettings, CType(resources.GetObject("GroupBoxGeneralSettings.IconPadding"), Integer))
        Me.GroupBoxGeneralSettings.Name = "GroupBoxGeneralSettings"
        Me.GroupBoxGeneralSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkEnableClassificationOnlineLearning
        '
        resources.ApplyResources(Me.chkEnableClassificationOnlineLearning, "chkEnableClassificationOnlineLearning")
        Me.chkEnableClassificationOnlineLearning.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.chkEnableClassificationOnlineLearning, resources.GetString("chkEnableClassificationOnlineLearning.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.chkEnableClassificationOnlineLearning, CType(resources.GetObject("chkEnableClassificationOnlineLearning.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.chkEnableClassificationOnlineLearning, CType(resources.GetObject("chkEnableClassificationOnlineLearning.IconPadding"), Integer))
        Me.chkEnableClassificationOnlineLearning.Name = "chkEnableClassificationOnlineLearning"
        Me.chkEnableClassificationOnlineLearning.UseVisualStyleBackColor = False
        '
        'chkEnableProblemReporting
        '
        resources.ApplyResources(Me.chkEnableProblemReporting, "chkEnableProblemReporting")
        Me.chkEnableProblemReporting.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.chkEnableProblemReporting, resources.GetString("chkEnableProblemReporting.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.chkEnableProblemReporting, CType(resources.GetObject("chkEnableProblemReporting.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.chkEnableProblemReporting, CType(resources.GetObject("chkEnableProblemReporting.IconPadding"), Integer))
        Me.chkEnableProblemReporting.Name = "chkEnableProblemReporting"
        Me.chkEnableProblemReporting.UseVisualStyleBackColor = False
        '
        'chkEnableExtractionOnlineLearning
        '
        resources.ApplyResources(Me.chkEnableExtractionOnlineLearning, "chkEnableExtractionOnlineLearning")
        Me.chkEnableExtractionOnlineLearning.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.chkEnableExtractionOnlineLearning, resources.GetString("chkEnableExtractionOnlineLearning.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.chkEnableExtractionOnlineLearning, CType(resources.GetObject("chkEnableExtractionOnlineLearning.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.chkEnableExtractionOnlineLearning, CType(resources.GetObject("chkEnableExtractionOnlineLearning.IconPadding"), Integer))
        Me.chkEnableExtractionOnlineLearning.Name = "chkEnableExtractionOnlineLearning"
        Me.chkEnableExtractionOnlineLearning.UseVisualStyleBackColor = False
        '
        'groupBoxExtractionOnlineLearningSettings
        '
        resources.ApplyResources(Me.groupBoxExtractionOnlineLearningSettings, "groupBoxExtractionOnlineLearningSettings")
        Me.groupBoxExtractionOnlineLearningSettings.Controls.Add(Me.chkAutomaticTrainingAfterValidation)
        Me.groupBoxExtractionOnlineLearningSettings.Controls.Add(Me.nudMaxDocCount)
        Me.groupBoxExtractionOnlineLearningSettings.Controls.Add(Me.chkEnableExtractionOnlineLearningInServer)
        Me.groupBoxExtractionOnlineLearningSettings.Controls.Add(Me.Label2)
        Me.DynamicClassifiersWarningProvider.SetError(Me.groupBoxExtractionOnlineLearningSettings, resources.GetString("groupBoxExtractionOnlineLearningSettings.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.groupBoxExtractionOnlineLearningSettings, CType(resources.GetObject("groupBoxExtractionOnlineLearningSettings.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.groupBoxExtractionOnlineLearningSettings, CType(resources.GetObject("groupBoxExtractionOnlineLearningSettings.IconPadding"), Integer))
        Me.groupBoxExtractionOnlineLearningSettings.Name = "groupBoxExtractionOnlineLearningSettings"
        Me.groupBoxExtractionOnlineLearningSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkAutomaticTrainingAfterValidation
        '
        resources.ApplyResources(Me.chkAutomaticTrainingAfterValidation, "chkAutomaticTrainingAfterValidation")
        Me.chkAutomaticTrainingAfterValidation.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.chkAutomaticTrainingAfterValidation, resources.GetString("chkAutomaticTrainingAfterValidation.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.chkAutomaticTrainingAfterValidation, CType(resources.GetObject("chkAutomaticTrainingAfterValidation.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.chkAutomaticTrainingAfterValidation, CType(resources.GetObject("chkAutomaticTrainingAfterValidation.IconPadding"), Integer))
        Me.chkAutomaticTrainingAfterValidation.Name = "chkAutomaticTrainingAfterValidation"
        Me.chkAutomaticTrainingAfterValidation.UseVisualStyleBackColor = False
        '
        'groupBoxProblemReportingSettings
        '
        resources.ApplyResources(Me.groupBoxProblemReportingSettings, "groupBoxProblemReportingSettings")
        Me.groupBoxProblemReportingSettings.Controls.Add(Me.Panel1)
        Me.groupBoxProblemReportingSettings.Controls.Add(Me.btnMoveUp)
        Me.groupBoxProblemReportingSettings.Controls.Add(Me.btnMoveDown)
        Me.groupBoxProblemReportingSettings.Controls.Add(Me.btnEdit)
        Me.groupBoxProblemReportingSettings.Controls.Add(Me.btnRemove)
        Me.groupBoxProblemReportingSettings.Controls.Add(Me.btnAdd)
        Me.groupBoxProblemReportingSettings.Controls.Add(Me.chkAllowCustomComment)
        Me.DynamicClassifiersWarningProvider.SetError(Me.groupBoxProblemReportingSettings, resources.GetString("groupBoxProblemReportingSettings.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.groupBoxProblemReportingSettings, CType(resources.GetObject("groupBoxProblemReportingSettings.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.groupBoxProblemReportingSettings, CType(resources.GetObject("groupBoxProblemReportingSettings.IconPadding"), Integer))
        Me.groupBoxProblemReportingSettings.Name = "groupBoxProblemReportingSettings"
        Me.groupBoxProblemReportingSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.gridComments)
        Me.DynamicClassifiersWarningProvider.SetError(Me.Panel1, resources.GetString("Panel1.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.Panel1, CType(resources.GetObject("Panel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.Panel1, CType(resources.GetObject("Panel1.IconPadding"), Integer))
        Me.Panel1.Name = "Panel1"
        '
        'gridComments
        '
        resources.ApplyResources(Me.gridComments, "gridComments")
        Me.gridComments.DataSource = Me.UltraDataSource1
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BorderColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.gridComments.DisplayLayout.Appearance = Appearance2
        Me.gridComments.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridBand1.ColHeadersVisible = False
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.Header.VisiblePosition = 0
        UltraGridColumn2.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(28, 0)
        UltraGridColumn2.Width = 50
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.MaxLength = 256
        UltraGridColumn1.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(352, 0)
        UltraGridColumn1.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        UltraGridColumn1.Width = 280
        UltraGridColumn3.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = ""
        UltraGridColumn3.CellButtonAppearance = Appearance7
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(24, 0)
        UltraGridColumn3.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn3.Width = 20
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn2, UltraGridColumn1, UltraGridColumn3})
        UltraGridBand1.RowLayoutStyle = Infragistics.Win.UltraWinGrid.RowLayoutStyle.ColumnLayout
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        Me.gridComments.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.gridComments.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.gridComments.DisplayLayout.MaxColScrollRegions = 1
        Me.gridComments.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.None
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = ""
        Me.gridComments.DisplayLayout.Override.ActiveRowAppearance = Appearance9
        Me.gridComments.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[True]
        Me.gridComments.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Appearance10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = ""
        Me.gridComments.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Me.gridComments.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance11.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        Appearance11.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Appearance11.ForceApplyResources = "FontData|"
        Me.gridComments.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.gridComments.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = ""
        Me.gridComments.DisplayLayout.Override.RowSelectorAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance13.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = ""
        Me.gridComments.DisplayLayout.Override.SelectedRowAppearance = Appearance13
        Me.gridComments.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.gridComments.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.gridComments.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.gridComments.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DynamicClassifiersWarningProvider.SetError(Me.gridComments, resources.GetString("gridComments.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.gridComments, CType(resources.GetObject("gridComments.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.gridComments, CType(resources.GetObject("gridComments.IconPadding"), Integer))
        Me.gridComments.Name = "gridComments"
        Me.gridComments.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
        '
        'UltraDataSource1
        '
        Me.UltraDataSource1.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2})
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.btnMoveUp.Appearance = Appearance4
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnMoveUp, resources.GetString("btnMoveUp.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnMoveUp, CType(resources.GetObject("btnMoveUp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnMoveUp, CType(resources.GetObject("btnMoveUp.IconPadding"), Integer))
        Me.btnMoveUp.Name = "btnMoveUp"
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        Me.btnMoveDown.Appearance = Appearance6
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnMoveDown, resources.GetString("btnMoveDown.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnMoveDown, CType(resources.GetObject("btnMoveDown.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnMoveDown, CType(resources.GetObject("btnMoveDown.IconPadding"), Integer))
        Me.btnMoveDown.Name = "btnMoveDown"
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnEdit.Appearance = Appearance3
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnEdit, resources.GetString("btnEdit.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnEdit, CType(resources.GetObject("btnEdit.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnEdit, CType(resources.GetObject("btnEdit.IconPadding"), Integer))
        Me.btnEdit.Name = "btnEdit"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = ""
        Me.btnRemove.Appearance = Appearance8
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnRemove, resources.GetString("btnRemove.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnRemove, CType(resources.GetObject("btnRemove.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnRemove, CType(resources.GetObject("btnRemove.IconPadding"), Integer))
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5, "Appearance5")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnAdd.Appearance = Appearance5
        Me.DynamicClassifiersWarningProvider.SetError(Me.btnAdd, resources.GetString("btnAdd.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.btnAdd, CType(resources.GetObject("btnAdd.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.btnAdd, CType(resources.GetObject("btnAdd.IconPadding"), Integer))
        Me.btnAdd.Name = "btnAdd"
        '
        'chkAllowCustomComment
        '
        resources.ApplyResources(Me.chkAllowCustomComment, "chkAllowCustomComment")
        Me.chkAllowCustomComment.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.chkAllowCustomComment, resources.GetString("chkAllowCustomComment.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.chkAllowCustomComment, CType(resources.GetObject("chkAllowCustomComment.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.chkAllowCustomComment, CType(resources.GetObject("chkAllowCustomComment.IconPadding"), Integer))
        Me.chkAllowCustomComment.Name = "chkAllowCustomComment"
        Me.chkAllowCustomComment.UseVisualStyleBackColor = False
        '
        'groupBoxClassificationOnlineLearningSettings
        '
        resources.ApplyResources(Me.groupBoxClassificationOnlineLearningSettings, "groupBoxClassificationOnlineLearningSettings")
        Me.groupBoxClassificationOnlineLearningSettings.Controls.Add(Me.lblCollectedDocuments)
        Me.groupBoxClassificationOnlineLearningSettings.Controls.Add(Me.nudCollectedDocuments)
        Me.groupBoxClassificationOnlineLearningSettings.Controls.Add(Me.nudClsMaxDocCount)
        Me.groupBoxClassificationOnlineLearningSettings.Controls.Add(Me.Label3)
        Me.groupBoxClassificationOnlineLearningSettings.Controls.Add(Me.chkEnableDynamicClassifiers)
        Me.DynamicClassifiersWarningProvider.SetError(Me.groupBoxClassificationOnlineLearningSettings, resources.GetString("groupBoxClassificationOnlineLearningSettings.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.groupBoxClassificationOnlineLearningSettings, CType(resources.GetObject("groupBoxClassificationOnlineLearningSettings.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.groupBoxClassificationOnlineLearningSettings, CType(resources.GetObject("groupBoxClassificationOnlineLearningSettings.IconPadding"), Integer))
        Me.groupBoxClassificationOnlineLearningSettings.Name = "groupBoxClassificationOnlineLearningSettings"
        Me.groupBoxClassificationOnlineLearningSettings.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblCollectedDocuments
        '
        resources.ApplyResources(Me.lblCollectedDocuments, "lblCollectedDocuments")
        Me.lblCollectedDocuments.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.lblCollectedDocuments, resources.GetString("lblCollectedDocuments.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.lblCollectedDocuments, CType(resources.GetObject("lblCollectedDocuments.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.lblCollectedDocuments, CType(resources.GetObject("lblCollectedDocuments.IconPadding"), Integer))
        Me.lblCollectedDocuments.Name = "lblCollectedDocuments"
        '
        'nudCollectedDocuments
        '
        resources.ApplyResources(Me.nudCollectedDocuments, "nudCollectedDocuments")
        Me.DynamicClassifiersWarningProvider.SetError(Me.nudCollectedDocuments, resources.GetString("nudCollectedDocuments.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.nudCollectedDocuments, CType(resources.GetObject("nudCollectedDocuments.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.nudCollectedDocuments, CType(resources.GetObject("nudCollectedDocuments.IconPadding"), Integer))
        Me.nudCollectedDocuments.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCollectedDocuments.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCollectedDocuments.Name = "nudCollectedDocuments"
        Me.nudCollectedDocuments.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudClsMaxDocCount
        '
        resources.ApplyResources(Me.nudClsMaxDocCount, "nudClsMaxDocCount")
        Me.DynamicClassifiersWarningProvider.SetError(Me.nudClsMaxDocCount, resources.GetString("nudClsMaxDocCount.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.nudClsMaxDocCount, CType(resources.GetObject("nudClsMaxDocCount.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.nudClsMaxDocCount, CType(resources.GetObject("nudClsMaxDocCount.IconPadding"), Integer))
        Me.nudClsMaxDocCount.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nudClsMaxDocCount.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudClsMaxDocCount.Name = "nudClsMaxDocCount"
        Me.nudClsMaxDocCount.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        '
        'chkEnableDynamicClassifiers
        '
        resources.ApplyResources(Me.chkEnableDynamicClassifiers, "chkEnableDynamicClassifiers")
        Me.chkEnableDynamicClassifiers.BackColor = System.Drawing.Color.Transparent
        Me.DynamicClassifiersWarningProvider.SetError(Me.chkEnableDynamicClassifiers, resources.GetString("chkEnableDynamicClassifiers.Error"))
        Me.DynamicClassifiersWarningProvider.SetIconAlignment(Me.chkEnableDynamicClassifiers, CType(resources.GetObject("chkEnableDynamicClassifiers.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.DynamicClassifiersWarningProvider.SetIconPadding(Me.chkEnableDynamicClassifiers, CType(resources.GetObject("chkEnableDynamicClassifiers.IconPadding"), Integer))
        Me.chkEnableDynamicClassifiers.Name = "chkEnableDynamicClassifiers"
        Me.chkEnableDynamicClassifiers.UseVisualStyleBackColor = False
        '
        'DynamicClassifiersWarningProvider
        '
        Me.DynamicClassifiersWarningProvider.ContainerControl = Me
        resources.ApplyResources(Me.DynamicClassifiersWarningProvider, "DynamicClassifiersWarningProvider")
        '
        'dlgAdvancedOnlineLearning
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.groupBoxClassificationOnlineLearningSettings)
        Me.Controls.Add(Me.GroupBoxGeneralSettings)
        Me.Controls.Add(Me.groupBoxProblemReportingSettings)
        Me.Controls.Add(Me.groupBoxExtractionOnlineLearningSettings)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAdvancedOnlineLearning"
        Me.ShowInTaskbar = False
        CType(Me.cmbGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxDocCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBoxGeneralSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxGeneralSettings.ResumeLayout(False)
        Me.GroupBoxGeneralSettings.PerformLayout()
        CType(Me.groupBoxExtractionOnlineLearningSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBoxExtractionOnlineLearningSettings.ResumeLayout(False)
        CType(Me.groupBoxProblemReportingSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBoxProblemReportingSettings.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.gridComments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupBoxClassificationOnlineLearningSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBoxClassificationOnlineLearningSettings.ResumeLayout(False)
        CType(Me.nudCollectedDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudClsMaxDocCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DynamicClassifiersWarningProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkEnableExtractionOnlineLearningInServer As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents nudMaxDocCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbGroup As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GroupBoxGeneralSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents groupBoxExtractionOnlineLearningSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAutomaticTrainingAfterValidation As System.Windows.Forms.CheckBox
    Friend WithEvents groupBoxProblemReportingSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAllowCustomComment As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableExtractionOnlineLearning As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableProblemReporting As System.Windows.Forms.CheckBox
    Friend WithEvents UltraDataSource1 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents gridComments As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnEdit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnMoveUp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnMoveDown As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents groupBoxClassificationOnlineLearningSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkEnableClassificationOnlineLearning As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableDynamicClassifiers As System.Windows.Forms.CheckBox
    Friend WithEvents nudClsMaxDocCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DynamicClassifiersWarningProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblCollectedDocuments As System.Windows.Forms.Label
    Friend WithEvents nudCollectedDocuments As System.Windows.Forms.NumericUpDown
End Class
