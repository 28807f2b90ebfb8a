<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlMappingGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents AddressEvalGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraDataSource3 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As New System.Resources.ResourceManager(GetType(ctrlMappingGrid))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Database Field")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Field Type")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Locator Field")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraDataColumn7 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Database Field")
        Dim UltraDataColumn8 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Field Type")
        Dim UltraDataColumn9 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Locator Field")
        Me.AddressEvalGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraDataSource3 = New Infragistics.Win.UltraWinDataSource.UltraDataSource
        CType(Me.AddressEvalGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSource3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AddressEvalGrid
        '
        Me.AddressEvalGrid.AccessibleDescription = resources.GetString("AddressEvalGrid.AccessibleDescription")
        Me.AddressEvalGrid.AccessibleName = resources.GetString("AddressEvalGrid.AccessibleName")
        Me.AddressEvalGrid.Anchor = CType(resources.GetObject("AddressEvalGrid.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.AddressEvalGrid.BackgroundImage = CType(resources.GetObject("AddressEvalGrid.BackgroundImage"), System.Drawing.Image)
        Me.AddressEvalGrid.DataSource = Me.UltraDataSource3
        Appearance3.BackColor = System.Drawing.Color.White
        Me.AddressEvalGrid.DisplayLayout.Appearance = Appearance3
        Me.AddressEvalGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridBand5.AddButtonCaption = resources.GetString("UltraGridBand1.AddButtonCaption")
        UltraGridBand5.AddButtonToolTipText = resources.GetString("UltraGridBand1.AddButtonToolTipText")
        UltraGridColumn8.Format = resources.GetString("UltraGridColumn1.Format")
        UltraGridColumn8.Header.Caption = resources.GetString("resource.Caption")
        UltraGridColumn8.Header.VisiblePosition = 0
        UltraGridColumn8.MaskInput = resources.GetString("UltraGridColumn1.MaskInput")
        UltraGridColumn8.MaxValue = resources.GetObject("UltraGridColumn1.MaxValue")
        UltraGridColumn8.MaxValueExclusive = resources.GetObject("UltraGridColumn1.MaxValueExclusive")
        UltraGridColumn8.MinValue = resources.GetObject("UltraGridColumn1.MinValue")
        UltraGridColumn8.MinValueExclusive = resources.GetObject("UltraGridColumn1.MinValueExclusive")
        UltraGridColumn8.NullText = resources.GetString("UltraGridColumn1.NullText")
        UltraGridColumn8.Width = 199
        UltraGridColumn9.Format = resources.GetString("UltraGridColumn2.Format")
        UltraGridColumn9.Header.Caption = resources.GetString("resource.Caption1")
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridColumn9.MaskInput = resources.GetString("UltraGridColumn2.MaskInput")
        UltraGridColumn9.MaxValue = resources.GetObject("UltraGridColumn2.MaxValue")
        UltraGridColumn9.MaxValueExclusive = resources.GetObject("UltraGridColumn2.MaxValueExclusive")
        UltraGridColumn9.MinValue = resources.GetObject("UltraGridColumn2.MinValue")
        UltraGridColumn9.MinValueExclusive = resources.GetObject("UltraGridColumn2.MinValueExclusive")
        UltraGridColumn9.NullText = resources.GetString("UltraGridColumn2.NullText")
        UltraGridColumn9.Width = 82
        UltraGridColumn10.Format = resources.GetString("UltraGridColumn3.Format")
        UltraGridColumn10.Header.Caption = resources.GetString("resource.Caption2")
        UltraGridColumn10.Header.VisiblePosition = 1
        UltraGridColumn10.MaskInput = resources.GetString("UltraGridColumn3.MaskInput")
        UltraGridColumn10.MaxValue = resources.GetObject("UltraGridColumn3.MaxValue")
        UltraGridColumn10.MaxValueExclusive = resources.GetObject("UltraGridColumn3.MaxValueExclusive")
        UltraGridColumn10.MinValue = resources.GetObject("UltraGridColumn3.MinValue")
        UltraGridColumn10.MinValueExclusive = resources.GetObject("UltraGridColumn3.MinValueExclusive")
        UltraGridColumn10.NullText = resources.GetString("UltraGridColumn3.NullText")
        UltraGridColumn10.Width = 197
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn8, UltraGridColumn9, UltraGridColumn10})
        UltraGridBand5.SummaryFooterCaption = resources.GetString("UltraGridBand1.SummaryFooterCaption")
        Me.AddressEvalGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.AddressEvalGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.AddressEvalGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.AddressEvalGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.AddressEvalGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.AddressEvalGrid.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Me.AddressEvalGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.AddressEvalGrid.DisplayLayout.Override.FilterRowPrompt = resources.GetString("resource.FilterRowPrompt")
        Me.AddressEvalGrid.DisplayLayout.Override.GroupByRowDescriptionMask = resources.GetString("resource.GroupByRowDescriptionMask")
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance5.FontData.ItalicAsString = resources.GetString("resource.ItalicAsString")
        Appearance5.FontData.Name = resources.GetString("resource.Name")
        Appearance5.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance5.FontData.StrikeoutAsString = resources.GetString("resource.StrikeoutAsString")
        Appearance5.FontData.UnderlineAsString = resources.GetString("resource.UnderlineAsString")
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.AddressEvalGrid.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.AddressEvalGrid.DisplayLayout.Override.NullText = resources.GetString("resource.NullText")
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.AddressEvalGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance6
        Me.AddressEvalGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Me.AddressEvalGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.AddressEvalGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance7
        Me.AddressEvalGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.AddressEvalGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.AddressEvalGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.AddressEvalGrid.DisplayLayout.Override.TemplateAddRowPrompt = resources.GetString("resource.TemplateAddRowPrompt")
        Me.AddressEvalGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred
        Me.AddressEvalGrid.Dock = CType(resources.GetObject("AddressEvalGrid.Dock"), System.Windows.Forms.DockStyle)
        Me.AddressEvalGrid.Enabled = CType(resources.GetObject("AddressEvalGrid.Enabled"), Boolean)
        Me.AddressEvalGrid.Font = CType(resources.GetObject("AddressEvalGrid.Font"), System.Drawing.Font)
        Me.AddressEvalGrid.ImeMode = CType(resources.GetObject("AddressEvalGrid.ImeMode"), System.Windows.Forms.ImeMode)
        Me.AddressEvalGrid.Location = CType(resources.GetObject("AddressEvalGrid.Location"), System.Drawing.Point)
        Me.AddressEvalGrid.Name = "AddressEvalGrid"
        Me.AddressEvalGrid.RightToLeft = CType(resources.GetObject("AddressEvalGrid.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.AddressEvalGrid.Size = CType(resources.GetObject("AddressEvalGrid.Size"), System.Drawing.Size)
        Me.AddressEvalGrid.TabIndex = CType(resources.GetObject("AddressEvalGrid.TabIndex"), Integer)
        Me.AddressEvalGrid.Text = resources.GetString("AddressEvalGrid.Text")
        Me.AddressEvalGrid.Visible = CType(resources.GetObject("AddressEvalGrid.Visible"), Boolean)
        '
        'UltraDataSource3
        '
        Me.UltraDataSource3.Band.Columns.AddRange(New Object() {UltraDataColumn7, UltraDataColumn8, UltraDataColumn9})
        '
        'ctrlMappingGrid
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.AddressEvalGrid)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctrlMappingGrid"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        CType(Me.AddressEvalGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSource3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
