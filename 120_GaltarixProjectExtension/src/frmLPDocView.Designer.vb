Partial Class frmLPDocView
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmDocView_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MpsViewer1 As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents HeaderViewer As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnPrevLine As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNextLine As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pic1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pic2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pic3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pic4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents picCls As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picClsOver As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderCount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNonHeaderCount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblQuality As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rtbNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraDataSource1 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents Grid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHint As Infragistics.Win.Misc.UltraLabel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLPDocView))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Global Column")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Keywords")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Global Column")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Keywords")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("ViewSet")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Best Fit", "")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Headerlines")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowInfo")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextDoc")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrevDoc")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowInfo")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popupGlobalColumns")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Headerlines")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Best Fit", "")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("Status")
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblHint = New Infragistics.Win.Misc.UltraLabel()
        Me.lblQuality = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNonHeaderCount = New Infragistics.Win.Misc.UltraLabel()
        Me.lblHeaderCount = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rtbNotes = New System.Windows.Forms.RichTextBox()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Grid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraDataSource1 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.picClsOver = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.picCls = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pic3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.pic1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.pic2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.pic4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmDocView_Fill_Panel = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.HeaderViewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.MpsViewer1 = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel()
        Me.btnNextLine = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrevLine = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmDocView_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmDocView_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmDocView_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmDocView_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraTabPageControl3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmDocView_Fill_Panel.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.HeaderViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.Panel5)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel5.Controls.Add(Me.lblHint)
        Me.Panel5.Controls.Add(Me.lblQuality)
        Me.Panel5.Controls.Add(Me.lblNonHeaderCount)
        Me.Panel5.Controls.Add(Me.lblHeaderCount)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'lblHint
        '
        resources.ApplyResources(Me.lblHint, "lblHint")
        Me.lblHint.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.lblHint.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Dashed
        Me.lblHint.Name = "lblHint"
        '
        'lblQuality
        '
        resources.ApplyResources(Me.lblQuality, "lblQuality")
        Me.lblQuality.Name = "lblQuality"
        '
        'lblNonHeaderCount
        '
        resources.ApplyResources(Me.lblNonHeaderCount, "lblNonHeaderCount")
        Me.lblNonHeaderCount.Name = "lblNonHeaderCount"
        '
        'lblHeaderCount
        '
        resources.ApplyResources(Me.lblHeaderCount, "lblHeaderCount")
        Me.lblHeaderCount.Name = "lblHeaderCount"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.Panel6)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel6.Controls.Add(Me.rtbNotes)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'rtbNotes
        '
        resources.ApplyResources(Me.rtbNotes, "rtbNotes")
        Me.rtbNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbNotes.Name = "rtbNotes"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.Grid)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'Grid
        '
        Me.Grid.DataSource = Me.UltraDataSource1
        Appearance1.BackColor = System.Drawing.Color.White
        Me.Grid.DisplayLayout.Appearance = Appearance1
        Me.Grid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 48
        UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 382
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        Me.Grid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.Grid.DisplayLayout.MaxColScrollRegions = 1
        Me.Grid.DisplayLayout.MaxRowScrollRegions = 1
        Me.Grid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.Grid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.Grid.DisplayLayout.Override.CardAreaAppearance = Appearance2
        Appearance3.BackColor = System.Drawing.Color.FromArgb(89, 135, 214)
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(7, 59, 150)
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance3.FontData.Name = resources.GetString("resource.Name")
        Appearance3.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance3.ForeColor = System.Drawing.Color.White
        Appearance3.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.Grid.DisplayLayout.Override.HeaderAppearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.FromArgb(89, 135, 214)
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(7, 59, 150)
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.Grid.DisplayLayout.Override.RowSelectorAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(251, 230, 148)
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(238, 149, 21)
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.Grid.DisplayLayout.Override.SelectedRowAppearance = Appearance5
        Me.Grid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.Grid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.Grid, "Grid")
        Me.Grid.Name = "Grid"
        '
        'UltraDataSource1
        '
        UltraDataColumn1.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraDataSource1.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2})
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.Panel3)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel3.Controls.Add(Me.UltraLabel14)
        Me.Panel3.Controls.Add(Me.UltraLabel13)
        Me.Panel3.Controls.Add(Me.UltraLabel9)
        Me.Panel3.Controls.Add(Me.picClsOver)
        Me.Panel3.Controls.Add(Me.picCls)
        Me.Panel3.Controls.Add(Me.UltraLabel6)
        Me.Panel3.Controls.Add(Me.UltraLabel5)
        Me.Panel3.Controls.Add(Me.UltraLabel8)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'UltraLabel14
        '
        resources.ApplyResources(Me.UltraLabel14, "UltraLabel14")
        Me.UltraLabel14.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel14.Name = "UltraLabel14"
        '
        'UltraLabel13
        '
        resources.ApplyResources(Me.UltraLabel13, "UltraLabel13")
        Me.UltraLabel13.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel13.Name = "UltraLabel13"
        '
        'UltraLabel9
        '
        resources.ApplyResources(Me.UltraLabel9, "UltraLabel9")
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel9.Name = "UltraLabel9"
        '
        'picClsOver
        '
        resources.ApplyResources(Me.picClsOver, "picClsOver")
        Me.picClsOver.BorderShadowColor = System.Drawing.Color.Empty
        Me.picClsOver.Image = CType(resources.GetObject("picClsOver.Image"), Object)
        Me.picClsOver.Name = "picClsOver"
        '
        'picCls
        '
        resources.ApplyResources(Me.picCls, "picCls")
        Me.picCls.BorderShadowColor = System.Drawing.Color.Empty
        Me.picCls.Image = CType(resources.GetObject("picCls.Image"), Object)
        Me.picCls.Name = "picCls"
        '
        'UltraLabel6
        '
        resources.ApplyResources(Me.UltraLabel6, "UltraLabel6")
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel6.Name = "UltraLabel6"
        '
        'UltraLabel5
        '
        resources.ApplyResources(Me.UltraLabel5, "UltraLabel5")
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel5.Name = "UltraLabel5"
        '
        'UltraLabel8
        '
        resources.ApplyResources(Me.UltraLabel8, "UltraLabel8")
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel8.Name = "UltraLabel8"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.Controls.Add(Me.UltraLabel12)
        Me.Panel2.Controls.Add(Me.UltraLabel11)
        Me.Panel2.Controls.Add(Me.UltraLabel10)
        Me.Panel2.Controls.Add(Me.UltraPictureBox1)
        Me.Panel2.Controls.Add(Me.UltraLabel2)
        Me.Panel2.Controls.Add(Me.pic3)
        Me.Panel2.Controls.Add(Me.UltraLabel3)
        Me.Panel2.Controls.Add(Me.UltraLabel4)
        Me.Panel2.Controls.Add(Me.pic1)
        Me.Panel2.Controls.Add(Me.UltraLabel1)
        Me.Panel2.Controls.Add(Me.pic2)
        Me.Panel2.Controls.Add(Me.pic4)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'UltraLabel12
        '
        resources.ApplyResources(Me.UltraLabel12, "UltraLabel12")
        Me.UltraLabel12.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel12.Name = "UltraLabel12"
        '
        'UltraLabel11
        '
        resources.ApplyResources(Me.UltraLabel11, "UltraLabel11")
        Me.UltraLabel11.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel11.Name = "UltraLabel11"
        '
        'UltraLabel10
        '
        resources.ApplyResources(Me.UltraLabel10, "UltraLabel10")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = ""
        Me.UltraLabel10.Appearance = Appearance6
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel10.Name = "UltraLabel10"
        '
        'UltraPictureBox1
        '
        resources.ApplyResources(Me.UltraPictureBox1, "UltraPictureBox1")
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        '
        'UltraLabel2
        '
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = ""
        Me.UltraLabel2.Appearance = Appearance7
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'pic3
        '
        resources.ApplyResources(Me.pic3, "pic3")
        Me.pic3.BorderShadowColor = System.Drawing.Color.Empty
        Me.pic3.Image = CType(resources.GetObject("pic3.Image"), Object)
        Me.pic3.Name = "pic3"
        '
        'UltraLabel3
        '
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = ""
        Me.UltraLabel3.Appearance = Appearance8
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'UltraLabel4
        '
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = ""
        Me.UltraLabel4.Appearance = Appearance9
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'pic1
        '
        resources.ApplyResources(Me.pic1, "pic1")
        Me.pic1.BorderShadowColor = System.Drawing.Color.Empty
        Me.pic1.Image = CType(resources.GetObject("pic1.Image"), Object)
        Me.pic1.Name = "pic1"
        '
        'UltraLabel1
        '
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Appearance10.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = ""
        Me.UltraLabel1.Appearance = Appearance10
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'pic2
        '
        resources.ApplyResources(Me.pic2, "pic2")
        Me.pic2.BorderShadowColor = System.Drawing.Color.Empty
        Me.pic2.Image = CType(resources.GetObject("pic2.Image"), Object)
        Me.pic2.Name = "pic2"
        '
        'pic4
        '
        resources.ApplyResources(Me.pic4, "pic4")
        Me.pic4.BorderShadowColor = System.Drawing.Color.Empty
        Me.pic4.Image = CType(resources.GetObject("pic4.Image"), Object)
        Me.pic4.Name = "pic4"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        OptionSet1.AllowAllUp = False
        Me.UltraToolbarsManager1.OptionSets.Add(OptionSet1)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        ButtonTool6.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, StateButtonTool1, ButtonTool5, ButtonTool6, ButtonTool7})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        UltraToolbar1.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
        resources.ApplyResources(Appearance21, "Appearance21")
        Appearance21.ForceApplyResources = "FontData|"
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        resources.ApplyResources(ButtonTool11.SharedPropsInternal, "ButtonTool11.SharedPropsInternal")
        ButtonTool11.ForceApplyResources = "SharedPropsInternal"
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance22, "Appearance22")
        Appearance22.ForceApplyResources = "FontData|"
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        resources.ApplyResources(ButtonTool12.SharedPropsInternal, "ButtonTool12.SharedPropsInternal")
        ButtonTool12.ForceApplyResources = "SharedPropsInternal"
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance23, "Appearance23")
        Appearance23.ForceApplyResources = "FontData|"
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        resources.ApplyResources(ButtonTool13.SharedPropsInternal, "ButtonTool13.SharedPropsInternal")
        ButtonTool13.ForceApplyResources = "SharedPropsInternal"
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance24, "Appearance24")
        Appearance24.ForceApplyResources = "FontData|"
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(ButtonTool14.SharedPropsInternal, "ButtonTool14.SharedPropsInternal")
        ButtonTool14.ForceApplyResources = "SharedPropsInternal"
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        Appearance26.ForceApplyResources = "FontData|"
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        resources.ApplyResources(ButtonTool16.SharedPropsInternal, "ButtonTool16.SharedPropsInternal")
        ButtonTool16.ForceApplyResources = "SharedPropsInternal"
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance27, "Appearance27")
        Appearance27.ForceApplyResources = "FontData|"
        ButtonTool17.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        resources.ApplyResources(ButtonTool17.SharedPropsInternal, "ButtonTool17.SharedPropsInternal")
        ButtonTool17.SharedPropsInternal.Visible = False
        ButtonTool17.ForceApplyResources = "SharedPropsInternal"
        resources.ApplyResources(PopupMenuTool1.SharedPropsInternal, "PopupMenuTool1.SharedPropsInternal")
        PopupMenuTool1.ForceApplyResources = "SharedPropsInternal"
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        resources.ApplyResources(Appearance28, "Appearance28")
        Appearance28.ForceApplyResources = "FontData|"
        ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
        resources.ApplyResources(ButtonTool18.SharedPropsInternal, "ButtonTool18.SharedPropsInternal")
        ButtonTool18.ForceApplyResources = "SharedPropsInternal"
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        resources.ApplyResources(Appearance39.FontData, "Appearance39.FontData")
        resources.ApplyResources(Appearance39, "Appearance39")
        Appearance39.ForceApplyResources = "FontData|"
        StateButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance39
        resources.ApplyResources(StateButtonTool2.SharedPropsInternal, "StateButtonTool2.SharedPropsInternal")
        StateButtonTool2.ForceApplyResources = "SharedPropsInternal"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool16, ButtonTool17, PopupMenuTool1, ButtonTool18, StateButtonTool2})
        '
        'frmDocView_Fill_Panel
        '
        Me.frmDocView_Fill_Panel.Controls.Add(Me.Splitter1)
        Me.frmDocView_Fill_Panel.Controls.Add(Me.Panel4)
        Me.frmDocView_Fill_Panel.Controls.Add(Me.UltraTabControl1)
        Me.frmDocView_Fill_Panel.Cursor = System.Windows.Forms.Cursors.[Default]
        resources.ApplyResources(Me.frmDocView_Fill_Panel, "frmDocView_Fill_Panel")
        Me.frmDocView_Fill_Panel.Name = "frmDocView_Fill_Panel"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.HeaderViewer)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.lblHeader)
        Me.Panel4.Controls.Add(Me.btnNextLine)
        Me.Panel4.Controls.Add(Me.btnPrevLine)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'HeaderViewer
        '
        resources.ApplyResources(Me.HeaderViewer, "HeaderViewer")
        Me.HeaderViewer.Name = "HeaderViewer"
        Me.HeaderViewer.OcxState = CType(resources.GetObject("HeaderViewer.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.UltraLabel7)
        Me.Panel1.Controls.Add(Me.MpsViewer1)
        Me.Panel1.Name = "Panel1"
        '
        'UltraLabel7
        '
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = ""
        Me.UltraLabel7.Appearance = Appearance11
        resources.ApplyResources(Me.UltraLabel7, "UltraLabel7")
        Me.UltraLabel7.Name = "UltraLabel7"
        '
        'MpsViewer1
        '
        resources.ApplyResources(Me.MpsViewer1, "MpsViewer1")
        Me.MpsViewer1.Name = "MpsViewer1"
        Me.MpsViewer1.OcxState = CType(resources.GetObject("MpsViewer1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Me.lblHeader.BackColorInternal = System.Drawing.SystemColors.Control
        Me.lblHeader.Name = "lblHeader"
        '
        'btnNextLine
        '
        resources.ApplyResources(Me.btnNextLine, "btnNextLine")
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
        Me.btnNextLine.Appearance = Appearance12
        Me.btnNextLine.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnNextLine.Name = "btnNextLine"
        '
        'btnPrevLine
        '
        resources.ApplyResources(Me.btnPrevLine, "btnPrevLine")
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Me.btnPrevLine.Appearance = Appearance13
        Me.btnPrevLine.BackColorInternal = System.Drawing.Color.Transparent
        Me.btnPrevLine.Name = "btnPrevLine"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        resources.ApplyResources(Me.UltraTabControl1, "UltraTabControl1")
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.StateButtons
        Me.UltraTabControl1.TabButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        UltraTab1.Appearance = Appearance14
        UltraTab1.Key = "STATUS"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        UltraTab2.Appearance = Appearance15
        UltraTab2.Key = "NOTES"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        UltraTab3.Appearance = Appearance16
        UltraTab3.Key = "HEADERS"
        UltraTab3.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        UltraTab4.Appearance = Appearance17
        UltraTab4.Key = "WHAT"
        UltraTab4.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        UltraTab5.Appearance = Appearance18
        UltraTab5.Key = "HOW"
        UltraTab5.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab5, "UltraTab5")
        UltraTab5.ForceApplyResources = ""
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.UltraTabControl1.Tag = "124"
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        '_frmDocView_Toolbars_Dock_Area_Left
        '
        Me._frmDocView_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._frmDocView_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmDocView_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocView_Toolbars_Dock_Area_Left, "_frmDocView_Toolbars_Dock_Area_Left")
        Me._frmDocView_Toolbars_Dock_Area_Left.Name = "_frmDocView_Toolbars_Dock_Area_Left"
        Me._frmDocView_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Right
        '
        Me._frmDocView_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._frmDocView_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmDocView_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocView_Toolbars_Dock_Area_Right, "_frmDocView_Toolbars_Dock_Area_Right")
        Me._frmDocView_Toolbars_Dock_Area_Right.Name = "_frmDocView_Toolbars_Dock_Area_Right"
        Me._frmDocView_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Top
        '
        Me._frmDocView_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._frmDocView_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmDocView_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocView_Toolbars_Dock_Area_Top, "_frmDocView_Toolbars_Dock_Area_Top")
        Me._frmDocView_Toolbars_Dock_Area_Top.Name = "_frmDocView_Toolbars_Dock_Area_Top"
        Me._frmDocView_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmDocView_Toolbars_Dock_Area_Bottom
        '
        Me._frmDocView_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmDocView_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(158, 190, 245)
        Me._frmDocView_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmDocView_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmDocView_Toolbars_Dock_Area_Bottom, "_frmDocView_Toolbars_Dock_Area_Bottom")
        Me._frmDocView_Toolbars_Dock_Area_Bottom.Name = "_frmDocView_Toolbars_Dock_Area_Bottom"
        Me._frmDocView_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'StatusBar1
        '
        resources.ApplyResources(Me.StatusBar1, "StatusBar1")
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        resources.ApplyResources(Me.StatusBarPanel1, "StatusBarPanel1")
        '
        'StatusBarPanel2
        '
        resources.ApplyResources(Me.StatusBarPanel2, "StatusBarPanel2")
        '
        'StatusBarPanel3
        '
        resources.ApplyResources(Me.StatusBarPanel3, "StatusBarPanel3")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'frmLPDocView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.frmDocView_Fill_Panel)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me._frmDocView_Toolbars_Dock_Area_Top)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmLPDocView"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmDocView_Fill_Panel.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.HeaderViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
