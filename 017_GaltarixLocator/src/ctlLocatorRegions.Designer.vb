Partial Class ctlLocatorRegions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        m_DocView = Nothing
        m_Viewer = Nothing
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If m_Image IsNot Nothing Then
            m_Image.Dispose()
        End If
        If m_Regions IsNot Nothing Then
            m_Regions.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkLast As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMiddle As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFirst As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAll As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnInsert As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optRegion As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GridZones As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraDataSourceZones As Infragistics.Win.UltraWinDataSource.UltraDataSource
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLocatorRegions))
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 2")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 3")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 4")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 5")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 0")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 1")
        Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 2")
        Dim UltraDataColumn4 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 3")
        Dim UltraDataColumn5 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 4")
        Dim UltraDataColumn6 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 5")
        Me.GroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optRegion = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkLast = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkMiddle = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFirst = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAll = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.GridZones = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraDataSourceZones = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.PanelGrid = New System.Windows.Forms.Panel()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.optRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkLast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFirst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridZones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSourceZones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optRegion)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'optRegion
        '
        Me.optRegion.BackColor = System.Drawing.Color.Transparent
        Me.optRegion.BackColorInternal = System.Drawing.Color.Transparent
        Me.optRegion.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Include"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem1.ForceApplyResources = ""
        ValueListItem2.DataValue = "Exclude"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        ValueListItem2.ForceApplyResources = ""
        Me.optRegion.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optRegion.ItemSpacingVertical = 10
        resources.ApplyResources(Me.optRegion, "optRegion")
        Me.optRegion.Name = "optRegion"
        Me.optRegion.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkLast)
        Me.GroupBox1.Controls.Add(Me.chkMiddle)
        Me.GroupBox1.Controls.Add(Me.chkFirst)
        Me.GroupBox1.Controls.Add(Me.chkAll)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'chkLast
        '
        Me.chkLast.BackColor = System.Drawing.Color.Transparent
        Me.chkLast.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkLast, "chkLast")
        Me.chkLast.Name = "chkLast"
        '
        'chkMiddle
        '
        Me.chkMiddle.BackColor = System.Drawing.Color.Transparent
        Me.chkMiddle.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkMiddle, "chkMiddle")
        Me.chkMiddle.Name = "chkMiddle"
        '
        'chkFirst
        '
        Me.chkFirst.BackColor = System.Drawing.Color.Transparent
        Me.chkFirst.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkFirst, "chkFirst")
        Me.chkFirst.Name = "chkFirst"
        '
        'chkAll
        '
        Me.chkAll.BackColor = System.Drawing.Color.Transparent
        Me.chkAll.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAll.Checked = True
        Me.chkAll.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkAll, "chkAll")
        Me.chkAll.Name = "chkAll"
        '
        'btnInsert
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnInsert.Appearance = Appearance1
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Me.btnInsert.Name = "btnInsert"
        '
        'btnDelete
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnDelete.Appearance = Appearance2
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'GridZones
        '
        Me.GridZones.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GridZones.DataSource = Me.UltraDataSourceZones
        Appearance3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.GridZones.DisplayLayout.Appearance = Appearance3
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        Me.GridZones.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.GridZones.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Raised
        Me.GridZones.DisplayLayout.MaxColScrollRegions = 1
        Me.GridZones.DisplayLayout.MaxRowScrollRegions = 1
        Me.GridZones.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[True]
        Appearance4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.GridZones.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance5.FontData.Name = resources.GetString("resource.Name")
        Appearance5.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.GridZones.DisplayLayout.Override.HeaderAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.GridZones.DisplayLayout.Override.RowSelectorAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        Me.GridZones.DisplayLayout.Override.SelectedRowAppearance = Appearance7
        Me.GridZones.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GridZones.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.GridZones, "GridZones")
        Me.GridZones.Name = "GridZones"
        '
        'UltraDataSourceZones
        '
        Me.UltraDataSourceZones.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2, UltraDataColumn3, UltraDataColumn4, UltraDataColumn5, UltraDataColumn6})
        '
        'PanelGrid
        '
        resources.ApplyResources(Me.PanelGrid, "PanelGrid")
        Me.PanelGrid.Controls.Add(Me.GridZones)
        Me.PanelGrid.Name = "PanelGrid"
        '
        'ctlLocatorRegions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PanelGrid)
        Me.Name = "ctlLocatorRegions"
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.optRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.chkLast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFirst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridZones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSourceZones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrid.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelGrid As Panel
End Class
