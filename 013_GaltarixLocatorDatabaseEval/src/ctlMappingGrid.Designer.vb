Partial Public Class ctlMappingGrid
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents UltraDataSource1 As Infragistics.Win.UltraWinDataSource.UltraDataSource
	Friend WithEvents UltraDataSource2 As Infragistics.Win.UltraWinDataSource.UltraDataSource
	Friend WithEvents UltraDataSource3 As Infragistics.Win.UltraWinDataSource.UltraDataSource
	Friend WithEvents DatabaseEvalGrid As Infragistics.Win.UltraWinGrid.UltraGrid
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Database Field")
		Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Locator Field")
		Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Database Field")
		Dim UltraDataColumn4 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Locator Field")
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
		Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Database Field")
		Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Locator Field")
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlMappingGrid))
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraDataColumn5 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Database Field")
		Dim UltraDataColumn6 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Locator Field")
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
		Me.UltraDataSource2 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
		Me.UltraDataSource1 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
		Me.DatabaseEvalGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
		Me.UltraDataSource3 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
		Me.grpFieldProperties = New Infragistics.Win.Misc.UltraGroupBox
		Me.optReconstructionType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
		Me.labelReconstruction = New Infragistics.Win.Misc.UltraLabel
		Me.labelEvaluationType = New Infragistics.Win.Misc.UltraLabel
		Me.optEvaluationType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
		Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
		CType(Me.UltraDataSource2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DatabaseEvalGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraDataSource3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpFieldProperties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpFieldProperties.SuspendLayout()
		CType(Me.optReconstructionType, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.optEvaluationType, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UltraGroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'UltraDataSource2
		'
		Me.UltraDataSource2.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2})
		'
		'UltraDataSource1
		'
		Me.UltraDataSource1.Band.Columns.AddRange(New Object() {UltraDataColumn3, UltraDataColumn4})
		'
		'DatabaseEvalGrid
		'
		Me.DatabaseEvalGrid.DataSource = Me.UltraDataSource3
		Appearance1.BackColor = System.Drawing.Color.White
		resources.ApplyResources(Appearance1, "Appearance1")
		Appearance1.ForceApplyResources = ""
		Me.DatabaseEvalGrid.DisplayLayout.Appearance = Appearance1
		Me.DatabaseEvalGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
		UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
		UltraGridColumn1.Header.VisiblePosition = 0
		UltraGridColumn1.Width = 182
		UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
		UltraGridColumn2.Header.VisiblePosition = 1
		UltraGridColumn2.Width = 294
		UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
		Me.DatabaseEvalGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
		Me.DatabaseEvalGrid.DisplayLayout.MaxColScrollRegions = 1
		Me.DatabaseEvalGrid.DisplayLayout.MaxRowScrollRegions = 1
		Me.DatabaseEvalGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
		Appearance2.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Appearance2, "Appearance2")
		Appearance2.ForceApplyResources = ""
		Me.DatabaseEvalGrid.DisplayLayout.Override.CardAreaAppearance = Appearance2
		Me.DatabaseEvalGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
		Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
		Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance3.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
		Appearance3.FontData.Name = resources.GetString("resource.Name")
		Appearance3.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
		Appearance3.ForeColor = System.Drawing.Color.White
		Appearance3.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
		resources.ApplyResources(Appearance3, "Appearance3")
		Appearance3.ForceApplyResources = ""
		Me.DatabaseEvalGrid.DisplayLayout.Override.HeaderAppearance = Appearance3
		Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
		Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
		Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		resources.ApplyResources(Appearance4, "Appearance4")
		Appearance4.ForceApplyResources = ""
		Me.DatabaseEvalGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance4
		Me.DatabaseEvalGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
		Me.DatabaseEvalGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
		Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
		Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
		Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		resources.ApplyResources(Appearance5, "Appearance5")
		Appearance5.ForceApplyResources = ""
		Me.DatabaseEvalGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance5
		Me.DatabaseEvalGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
		Me.DatabaseEvalGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
		Me.DatabaseEvalGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
		Me.DatabaseEvalGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
		Me.DatabaseEvalGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		resources.ApplyResources(Me.DatabaseEvalGrid, "DatabaseEvalGrid")
		Me.DatabaseEvalGrid.Name = "DatabaseEvalGrid"
		'
		'UltraDataSource3
		'
		Me.UltraDataSource3.Band.Columns.AddRange(New Object() {UltraDataColumn5, UltraDataColumn6})
		'
		'grpFieldProperties
		'
		resources.ApplyResources(Me.grpFieldProperties, "grpFieldProperties")
		Me.grpFieldProperties.Controls.Add(Me.optReconstructionType)
		Me.grpFieldProperties.Controls.Add(Me.labelReconstruction)
		Me.grpFieldProperties.Controls.Add(Me.labelEvaluationType)
		Me.grpFieldProperties.Controls.Add(Me.optEvaluationType)
		Me.grpFieldProperties.Name = "grpFieldProperties"
		Me.grpFieldProperties.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'optReconstructionType
		'
		resources.ApplyResources(Me.optReconstructionType, "optReconstructionType")
		Appearance6.BackColorDisabled = System.Drawing.Color.Transparent
		resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
		resources.ApplyResources(Appearance6, "Appearance6")
		Appearance6.ForceApplyResources = "FontData|"
		Me.optReconstructionType.Appearance = Appearance6
		Me.optReconstructionType.BackColor = System.Drawing.Color.Transparent
		Me.optReconstructionType.BackColorInternal = System.Drawing.Color.Transparent
		Me.optReconstructionType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
		ValueListItem1.DataValue = 0
		resources.ApplyResources(ValueListItem1, "ValueListItem1")
		ValueListItem1.ForceApplyResources = ""
		ValueListItem2.DataValue = 1
		resources.ApplyResources(ValueListItem2, "ValueListItem2")
		ValueListItem2.ForceApplyResources = ""
		ValueListItem3.DataValue = 2
		resources.ApplyResources(ValueListItem3, "ValueListItem3")
		ValueListItem3.ForceApplyResources = ""
		Me.optReconstructionType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
		Me.optReconstructionType.ItemSpacingVertical = 4
		Me.optReconstructionType.Name = "optReconstructionType"
		Me.optReconstructionType.TextIndentation = 4
		'
		'labelReconstruction
		'
		Appearance7.BackColor = System.Drawing.Color.Transparent
		Appearance7.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
		resources.ApplyResources(Appearance7, "Appearance7")
		Appearance7.ForceApplyResources = ""
		Me.labelReconstruction.Appearance = Appearance7
		resources.ApplyResources(Me.labelReconstruction, "labelReconstruction")
		Me.labelReconstruction.Name = "labelReconstruction"
		'
		'labelEvaluationType
		'
		Appearance8.BackColor = System.Drawing.Color.Transparent
		Appearance8.FontData.BoldAsString = resources.GetString("resource.BoldAsString2")
		resources.ApplyResources(Appearance8, "Appearance8")
		Appearance8.ForceApplyResources = ""
		Me.labelEvaluationType.Appearance = Appearance8
		resources.ApplyResources(Me.labelEvaluationType, "labelEvaluationType")
		Me.labelEvaluationType.Name = "labelEvaluationType"
		'
		'optEvaluationType
		'
		resources.ApplyResources(Me.optEvaluationType, "optEvaluationType")
		Appearance9.BackColorDisabled = System.Drawing.Color.Transparent
		resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
		resources.ApplyResources(Appearance9, "Appearance9")
		Appearance9.ForceApplyResources = "FontData|"
		Me.optEvaluationType.Appearance = Appearance9
		Me.optEvaluationType.BackColor = System.Drawing.Color.Transparent
		Me.optEvaluationType.BackColorInternal = System.Drawing.Color.Transparent
		Me.optEvaluationType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
		ValueListItem4.DataValue = 0
		resources.ApplyResources(ValueListItem4, "ValueListItem4")
		ValueListItem4.ForceApplyResources = ""
		ValueListItem5.DataValue = 1
		resources.ApplyResources(ValueListItem5, "ValueListItem5")
		ValueListItem5.ForceApplyResources = ""
		ValueListItem6.DataValue = 2
		resources.ApplyResources(ValueListItem6, "ValueListItem6")
		ValueListItem6.ForceApplyResources = ""
		Me.optEvaluationType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
		Me.optEvaluationType.ItemSpacingVertical = 4
		Me.optEvaluationType.Name = "optEvaluationType"
		Me.optEvaluationType.TextIndentation = 4
		'
		'UltraGroupBox1
		'
		resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
		Me.UltraGroupBox1.Controls.Add(Me.DatabaseEvalGrid)
		Me.UltraGroupBox1.Name = "UltraGroupBox1"
		Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
		'
		'ctlMappingGrid
		'
		Me.BackColor = System.Drawing.Color.Transparent
		Me.Controls.Add(Me.UltraGroupBox1)
		Me.Controls.Add(Me.grpFieldProperties)
		Me.Name = "ctlMappingGrid"
		resources.ApplyResources(Me, "$this")
		CType(Me.UltraDataSource2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DatabaseEvalGrid, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraDataSource3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpFieldProperties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpFieldProperties.ResumeLayout(False)
		CType(Me.optReconstructionType, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optEvaluationType, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents grpFieldProperties As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents optEvaluationType As Infragistics.Win.UltraWinEditors.UltraOptionSet
	Friend WithEvents optReconstructionType As Infragistics.Win.UltraWinEditors.UltraOptionSet
	Friend WithEvents labelEvaluationType As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents labelReconstruction As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox

End Class
