<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgFieldsEditor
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
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgFieldsEditor))
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 0")
    Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 1")
    Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 2")
    Dim UltraDataColumn4 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 3")
    Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
    Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
    Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
    Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 2")
    Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 3")
    Dim ColScrollRegion1 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(729)
    Dim ColScrollRegion2 As Infragistics.Win.UltraWinGrid.ColScrollRegion = New Infragistics.Win.UltraWinGrid.ColScrollRegion(350)
    Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("chkImmediateSearch.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
    Me.btnHelp = New Infragistics.Win.Misc.UltraButton
    Me.OK_Button = New System.Windows.Forms.Button
    Me.Cancel_Button = New System.Windows.Forms.Button
    Me.udsMapping = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
    Me.cmbSources = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.MappingGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
    Me.ugbImmediateSearch = New Infragistics.Win.Misc.UltraGroupBox
    Me.lblSearchMode = New System.Windows.Forms.Label
    Me.rbtnSearchAllColumns = New System.Windows.Forms.RadioButton
    Me.rbtnSearchByCell = New System.Windows.Forms.RadioButton
    Me.chkImmediateSearch = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.ulbNoFields = New Infragistics.Win.Misc.UltraLabel
    Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
    Me.TableLayoutPanel1.SuspendLayout()
    CType(Me.udsMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmbSources, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.MappingGrid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TableLayoutPanel2.SuspendLayout()
    CType(Me.ugbImmediateSearch, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ugbImmediateSearch.SuspendLayout()
    CType(Me.chkImmediateSearch, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
    Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 2, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    '
    'btnHelp
    '
    resources.ApplyResources(Me.btnHelp, "btnHelp")
    Appearance6.Image = Global.Galtarix.Validation.Design.My.Resources.Resources.Help_16_256
    resources.ApplyResources(Appearance6, "Appearance6")
    resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
    Appearance6.ForceApplyResources = "FontData|"
    Me.btnHelp.Appearance = Appearance6
    Me.btnHelp.Name = "btnHelp"
    '
    'OK_Button
    '
    resources.ApplyResources(Me.OK_Button, "OK_Button")
    Me.OK_Button.Name = "OK_Button"
    '
    'Cancel_Button
    '
    resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
    Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel_Button.Name = "Cancel_Button"
    '
    'udsMapping
    '
    UltraDataColumn1.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
    UltraDataColumn3.DataType = GetType(Boolean)
    UltraDataColumn3.DefaultValue = False
    UltraDataColumn4.DataType = GetType(Boolean)
    UltraDataColumn4.DefaultValue = False
    Me.udsMapping.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2, UltraDataColumn3, UltraDataColumn4})
    '
    'cmbSources
    '
    resources.ApplyResources(Me.cmbSources, "cmbSources")
    Me.cmbSources.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    Me.cmbSources.DropDownListWidth = -1
    Me.cmbSources.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
    Me.cmbSources.LimitToList = True
    Me.cmbSources.MaxDropDownItems = 32
    Me.cmbSources.Name = "cmbSources"
    Me.cmbSources.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
    '
    'MappingGrid
    '
    resources.ApplyResources(Me.MappingGrid, "MappingGrid")
    Me.MappingGrid.DataSource = Me.udsMapping
    Appearance12.BackColor = System.Drawing.Color.White
    resources.ApplyResources(Appearance12, "Appearance12")
    resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
    Appearance12.ForceApplyResources = "|FontData"
    Me.MappingGrid.DisplayLayout.Appearance = Appearance12
    Me.MappingGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn2.Header.VisiblePosition = 0
    UltraGridColumn2.Width = 182
    UltraGridColumn3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn3.Header.VisiblePosition = 1
    UltraGridColumn3.Width = 218
    UltraGridColumn4.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
    UltraGridColumn4.Header.VisiblePosition = 2
    UltraGridColumn4.Width = 112
    UltraGridColumn5.Header.VisiblePosition = 3
    UltraGridColumn5.Width = 198
    UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5})
    resources.ApplyResources(UltraGridBand2, "UltraGridBand1")
    Me.MappingGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
    Me.MappingGrid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion1)
    Me.MappingGrid.DisplayLayout.ColScrollRegions.Add(ColScrollRegion2)
    Me.MappingGrid.DisplayLayout.MaxRowScrollRegions = 1
    Me.MappingGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
    Me.MappingGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
    Me.MappingGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
    Appearance13.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Appearance13, "Appearance13")
    resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
    Appearance13.ForceApplyResources = "|FontData"
    Me.MappingGrid.DisplayLayout.Override.CardAreaAppearance = Appearance13
    Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
    Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
    Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
    Appearance14.ForeColor = System.Drawing.Color.White
    resources.ApplyResources(Appearance14, "Appearance14")
    Appearance14.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
    Appearance14.ForceApplyResources = "FontData|"
    Me.MappingGrid.DisplayLayout.Override.HeaderAppearance = Appearance14
    Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
    Appearance15.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
    Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    resources.ApplyResources(Appearance15, "Appearance15")
    resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
    Appearance15.ForceApplyResources = "|FontData"
    Me.MappingGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance15
    Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
    Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
    Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    resources.ApplyResources(Appearance16, "Appearance16")
    resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
    Appearance16.ForceApplyResources = "|FontData"
    Me.MappingGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance16
    Me.MappingGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.[Single]
    Me.MappingGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
    Me.MappingGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
    Me.MappingGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    Me.MappingGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    Me.MappingGrid.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
    Me.MappingGrid.Name = "MappingGrid"
    Me.MappingGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
    Me.MappingGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
    '
    'TableLayoutPanel2
    '
    resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
    Me.TableLayoutPanel2.Controls.Add(Me.ugbImmediateSearch, 0, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.MappingGrid, 0, 1)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    '
    'ugbImmediateSearch
    '
    resources.ApplyResources(Me.ugbImmediateSearch, "ugbImmediateSearch")
    Me.ugbImmediateSearch.Controls.Add(Me.lblSearchMode)
    Me.ugbImmediateSearch.Controls.Add(Me.rbtnSearchAllColumns)
    Me.ugbImmediateSearch.Controls.Add(Me.rbtnSearchByCell)
    Me.ugbImmediateSearch.Controls.Add(Me.chkImmediateSearch)
    Me.ugbImmediateSearch.Controls.Add(Me.cmbSources)
    Me.ugbImmediateSearch.Name = "ugbImmediateSearch"
    Me.ugbImmediateSearch.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
    '
    'lblSearchMode
    '
    resources.ApplyResources(Me.lblSearchMode, "lblSearchMode")
    Me.lblSearchMode.BackColor = System.Drawing.Color.Transparent
    Me.lblSearchMode.Name = "lblSearchMode"
    '
    'rbtnSearchAllColumns
    '
    resources.ApplyResources(Me.rbtnSearchAllColumns, "rbtnSearchAllColumns")
    Me.rbtnSearchAllColumns.BackColor = System.Drawing.Color.Transparent
    Me.rbtnSearchAllColumns.Name = "rbtnSearchAllColumns"
    Me.rbtnSearchAllColumns.TabStop = True
    Me.rbtnSearchAllColumns.UseVisualStyleBackColor = False
    '
    'rbtnSearchByCell
    '
    resources.ApplyResources(Me.rbtnSearchByCell, "rbtnSearchByCell")
    Me.rbtnSearchByCell.BackColor = System.Drawing.Color.Transparent
    Me.rbtnSearchByCell.Name = "rbtnSearchByCell"
    Me.rbtnSearchByCell.TabStop = True
    Me.rbtnSearchByCell.UseVisualStyleBackColor = False
    '
    'chkImmediateSearch
    '
    resources.ApplyResources(Me.chkImmediateSearch, "chkImmediateSearch")
    Me.chkImmediateSearch.BackColor = System.Drawing.Color.Transparent
    Me.chkImmediateSearch.BackColorInternal = System.Drawing.Color.Transparent
    Me.chkImmediateSearch.Name = "chkImmediateSearch"
    resources.ApplyResources(UltraToolTipInfo3, "UltraToolTipInfo1")
    Me.UltraToolTipManager1.SetUltraToolTip(Me.chkImmediateSearch, UltraToolTipInfo3)
    '
    'ulbNoFields
    '
    resources.ApplyResources(Me.ulbNoFields, "ulbNoFields")
    Appearance27.Image = Global.Galtarix.Validation.Design.My.Resources.Resources.FieldWrong_256_16
    resources.ApplyResources(Appearance27, "Appearance27")
    resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
    Appearance27.ForceApplyResources = "FontData|"
    Me.ulbNoFields.Appearance = Appearance27
    Me.ulbNoFields.Name = "ulbNoFields"
    '
    'UltraToolTipManager1
    '
    Me.UltraToolTipManager1.ContainingControl = Me
    '
    'dlgFieldsEditor
    '
    Me.AcceptButton = Me.OK_Button
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.Cancel_Button
    Me.Controls.Add(Me.ulbNoFields)
    Me.Controls.Add(Me.TableLayoutPanel2)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "dlgFieldsEditor"
    Me.ShowInTaskbar = False
    Me.TableLayoutPanel1.ResumeLayout(False)
    CType(Me.udsMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmbSources, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.MappingGrid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TableLayoutPanel2.ResumeLayout(False)
    CType(Me.ugbImmediateSearch, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ugbImmediateSearch.ResumeLayout(False)
    Me.ugbImmediateSearch.PerformLayout()
    CType(Me.chkImmediateSearch, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents OK_Button As System.Windows.Forms.Button
  Friend WithEvents Cancel_Button As System.Windows.Forms.Button
  Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
  Friend WithEvents udsMapping As Infragistics.Win.UltraWinDataSource.UltraDataSource
  Friend WithEvents cmbSources As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents MappingGrid As Infragistics.Win.UltraWinGrid.UltraGrid
  Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents ugbImmediateSearch As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents chkImmediateSearch As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents ulbNoFields As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
  Friend WithEvents rbtnSearchAllColumns As System.Windows.Forms.RadioButton
  Friend WithEvents rbtnSearchByCell As System.Windows.Forms.RadioButton
  Friend WithEvents lblSearchMode As System.Windows.Forms.Label

End Class
