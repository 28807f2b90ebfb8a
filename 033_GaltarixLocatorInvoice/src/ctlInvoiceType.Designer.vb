Partial Class ctlInvoiceType
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GridKeywords As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraDataSourceKeywords As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents txtInvoice As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCredit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtUnknown As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkEnabled As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents trkConfMin As Galtarix.Shared.TrackBar
    Friend WithEvents txtConfMin As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents grpResultTexts As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblInvoice As System.Windows.Forms.Label
    Friend WithEvents lblCredit As System.Windows.Forms.Label
    Friend WithEvents lblUnknown As System.Windows.Forms.Label
    Friend WithEvents lblConfMin As System.Windows.Forms.Label
    Friend WithEvents grpResultTexts_Panel As System.Windows.Forms.Panel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlInvoiceType))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Keyword")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Weight")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Type")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Keyword")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Weight")
        Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Type")
        Me.chkEnabled = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblInvoice = New System.Windows.Forms.Label()
        Me.lblCredit = New System.Windows.Forms.Label()
        Me.txtInvoice = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCredit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblUnknown = New System.Windows.Forms.Label()
        Me.txtUnknown = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpResultTexts = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtConfMin = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.trkConfMin = New Galtarix.Shared.TrackBar()
        Me.lblConfMin = New System.Windows.Forms.Label()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.GridKeywords = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraDataSourceKeywords = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.grpResultTexts_Panel = New System.Windows.Forms.Panel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnknown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpResultTexts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpResultTexts.SuspendLayout()
        CType(Me.txtConfMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridKeywords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSourceKeywords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpResultTexts_Panel.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkEnabled
        '
        resources.ApplyResources(Me.chkEnabled, "chkEnabled")
        Me.chkEnabled.Name = "chkEnabled"
        '
        'lblInvoice
        '
        Me.lblInvoice.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblInvoice, "lblInvoice")
        Me.lblInvoice.Name = "lblInvoice"
        '
        'lblCredit
        '
        Me.lblCredit.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCredit, "lblCredit")
        Me.lblCredit.Name = "lblCredit"
        '
        'txtInvoice
        '
        resources.ApplyResources(Me.txtInvoice, "txtInvoice")
        Me.txtInvoice.Name = "txtInvoice"
        '
        'txtCredit
        '
        resources.ApplyResources(Me.txtCredit, "txtCredit")
        Me.txtCredit.Name = "txtCredit"
        '
        'lblUnknown
        '
        Me.lblUnknown.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUnknown, "lblUnknown")
        Me.lblUnknown.Name = "lblUnknown"
        '
        'txtUnknown
        '
        resources.ApplyResources(Me.txtUnknown, "txtUnknown")
        Me.txtUnknown.Name = "txtUnknown"
        '
        'grpResultTexts
        '
        Me.grpResultTexts.Controls.Add(Me.txtConfMin)
        Me.grpResultTexts.Controls.Add(Me.trkConfMin)
        Me.grpResultTexts.Controls.Add(Me.lblConfMin)
        Me.grpResultTexts.Controls.Add(Me.lblInvoice)
        Me.grpResultTexts.Controls.Add(Me.txtCredit)
        Me.grpResultTexts.Controls.Add(Me.lblUnknown)
        Me.grpResultTexts.Controls.Add(Me.txtUnknown)
        Me.grpResultTexts.Controls.Add(Me.txtInvoice)
        Me.grpResultTexts.Controls.Add(Me.lblCredit)
        Me.grpResultTexts.Controls.Add(Me.btnAdd)
        Me.grpResultTexts.Controls.Add(Me.btnDel)
        Me.grpResultTexts.Controls.Add(Me.GridKeywords)
        resources.ApplyResources(Me.grpResultTexts, "grpResultTexts")
        Me.grpResultTexts.Name = "grpResultTexts"
        Me.grpResultTexts.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtConfMin
        '
        resources.ApplyResources(Me.txtConfMin, "txtConfMin")
        Me.txtConfMin.Name = "txtConfMin"
        '
        'trkConfMin
        '
        Me.trkConfMin.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.trkConfMin, "trkConfMin")
        Me.trkConfMin.Maximum = 100
        Me.trkConfMin.Name = "trkConfMin"
        Me.trkConfMin.TickFrequency = 10
        '
        'lblConfMin
        '
        Me.lblConfMin.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblConfMin, "lblConfMin")
        Me.lblConfMin.Name = "lblConfMin"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnAdd.Appearance = Appearance1
        Me.btnAdd.Name = "btnAdd"
        '
        'btnDel
        '
        resources.ApplyResources(Me.btnDel, "btnDel")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnDel.Appearance = Appearance2
        Me.btnDel.Name = "btnDel"
        '
        'GridKeywords
        '
        resources.ApplyResources(Me.GridKeywords, "GridKeywords")
        Me.GridKeywords.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridKeywords.DataSource = Me.UltraDataSourceKeywords
        Appearance3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.GridKeywords.DisplayLayout.Appearance = Appearance3
        Me.GridKeywords.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        resources.ApplyResources(UltraGridBand1, "UltraGridBand1")
        UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 124
        UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 77
        UltraGridColumn3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 122
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.GridKeywords.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.GridKeywords.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GridKeywords.DisplayLayout.MaxColScrollRegions = 1
        Me.GridKeywords.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.GridKeywords.DisplayLayout.Override.CardAreaAppearance = Appearance4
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
        Me.GridKeywords.DisplayLayout.Override.HeaderAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.GridKeywords.DisplayLayout.Override.RowSelectorAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        Me.GridKeywords.DisplayLayout.Override.SelectedRowAppearance = Appearance7
        Me.GridKeywords.Name = "GridKeywords"
        UltraDataColumn2.DataType = GetType(Short)
        Me.UltraDataSourceKeywords.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2, UltraDataColumn3})
        '
        'grpResultTexts_Panel
        '
        resources.ApplyResources(Me.grpResultTexts_Panel, "grpResultTexts_Panel")
        Me.grpResultTexts_Panel.Controls.Add(Me.grpResultTexts)
        Me.grpResultTexts_Panel.Name = "grpResultTexts_Panel"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ctlInvoiceType
        '
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.grpResultTexts_Panel)
        Me.Name = "ctlInvoiceType"
        resources.ApplyResources(Me, "$this")
        CType(Me.txtInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCredit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnknown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpResultTexts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResultTexts.ResumeLayout(False)
        Me.grpResultTexts.PerformLayout()
        CType(Me.txtConfMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridKeywords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSourceKeywords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResultTexts_Panel.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
