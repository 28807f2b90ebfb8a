<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgMain))
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Column 0")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.ugSubFieldParent = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ugSubFieldGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.dsSubFields = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkCollect = New System.Windows.Forms.CheckBox()
        Me.nudMaximumNumberOfDocs = New System.Windows.Forms.NumericUpDown()
        Me.lblCacheStepSize = New System.Windows.Forms.Label()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest()
        Me.TestButtons1 = New Galtarix.Locator.TestButtons()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tabLoc = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ErrorProvider2 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ugSubFieldParent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugSubFieldParent.SuspendLayout()
        CType(Me.ugSubFieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsSubFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.nudMaximumNumberOfDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLoc.SuspendLayout()
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnDelete)
        Me.UltraTabPageControl1.Controls.Add(Me.ugSubFieldParent)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAdd)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.Image = My.Resources.Resources.FieldDef_Delete_SW_16_256
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        Me.btnDelete.Appearance = Appearance10
        Me.btnDelete.Name = "btnDelete"
        '
        'ugSubFieldParent
        '
        resources.ApplyResources(Me.ugSubFieldParent, "ugSubFieldParent")
        Appearance5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.ugSubFieldParent.Appearance = Appearance5
        Me.ugSubFieldParent.Controls.Add(Me.ugSubFieldGrid)
        Me.ugSubFieldParent.Name = "ugSubFieldParent"
        Me.ugSubFieldParent.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ugSubFieldGrid
        '
        Me.ugSubFieldGrid.DataSource = Me.dsSubFields
        Me.ugSubFieldGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 449
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1})
        Me.ugSubFieldGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.ugSubFieldGrid.DisplayLayout.MaxRowScrollRegions = 1
        Me.ugSubFieldGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.ugSubFieldGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.ugSubFieldGrid.DisplayLayout.Override.CardAreaAppearance = Appearance1
        Me.ugSubFieldGrid.DisplayLayout.Override.FixedRowIndicator = Infragistics.Win.UltraWinGrid.FixedRowIndicator.None
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForeColor = System.Drawing.Color.White
        Appearance6.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.ugSubFieldGrid.DisplayLayout.Override.HeaderAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        resources.ApplyResources(Appearance7, "Appearance7")
        Appearance7.ForceApplyResources = "FontData|"
        Me.ugSubFieldGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance7
        Me.ugSubFieldGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugSubFieldGrid.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance8
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugSubFieldGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.ugSubFieldGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugSubFieldGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        resources.ApplyResources(Me.ugSubFieldGrid, "ugSubFieldGrid")
        Me.ugSubFieldGrid.Name = "ugSubFieldGrid"
        '
        'dsSubFields
        '
        Me.dsSubFields.Band.Columns.AddRange(New Object() {UltraDataColumn1})
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Appearance9.Image = My.Resources.Resources.FieldDef_New_SW_16_256
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.btnAdd.Appearance = Appearance9
        Me.btnAdd.Name = "btnAdd"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkCollect)
        Me.UltraTabPageControl2.Controls.Add(Me.nudMaximumNumberOfDocs)
        Me.UltraTabPageControl2.Controls.Add(Me.lblCacheStepSize)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'chkCollect
        '
        Me.chkCollect.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkCollect, "chkCollect")
        Me.chkCollect.Checked = True
        Me.chkCollect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCollect.Name = "chkCollect"
        Me.chkCollect.UseVisualStyleBackColor = False
        '
        'nudMaximumNumberOfDocs
        '
        Me.nudMaximumNumberOfDocs.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        resources.ApplyResources(Me.nudMaximumNumberOfDocs, "nudMaximumNumberOfDocs")
        Me.nudMaximumNumberOfDocs.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudMaximumNumberOfDocs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaximumNumberOfDocs.Name = "nudMaximumNumberOfDocs"
        Me.nudMaximumNumberOfDocs.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'lblCacheStepSize
        '
        Me.lblCacheStepSize.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCacheStepSize, "lblCacheStepSize")
        Me.lblCacheStepSize.Name = "lblCacheStepSize"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlLocatorTest1)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlLocatorTest1
        '
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
        Me.CtlLocatorTest1.HighlightAllAlternatives = True
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        Me.TestButtons1.Tag = "600"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'tabLoc
        '
        resources.ApplyResources(Me.tabLoc, "tabLoc")
        Me.tabLoc.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLoc.Controls.Add(Me.UltraTabPageControl1)
        Me.tabLoc.Controls.Add(Me.UltraTabPageControl3)
        Me.tabLoc.Controls.Add(Me.UltraTabPageControl2)
        Me.tabLoc.Name = "tabLoc"
        Me.tabLoc.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLoc.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab3.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        Me.tabLoc.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabLoc.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'ErrorProvider2
        '
        Me.ErrorProvider2.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider2, "ErrorProvider2")
        '
        'dlgMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabLoc)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMain"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.ugSubFieldParent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugSubFieldParent.ResumeLayout(False)
        CType(Me.ugSubFieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsSubFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.nudMaximumNumberOfDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabLoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLoc.ResumeLayout(False)
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
    Friend WithEvents TestButtons1 As TestButtons
    Friend WithEvents ugSubFieldParent As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ErrorProvider2 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ugSubFieldGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dsSubFields As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents tabLoc As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents nudMaximumNumberOfDocs As NumericUpDown
    Friend WithEvents lblCacheStepSize As Label
    Friend WithEvents chkCollect As CheckBox
End Class
