Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgEvalAddress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlLocatorTest1 As Galtarix.Locator.ctlLocatorTest
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtrlMappingGrid2 As Galtarix.Locator.AddressEval.ctrlMappingGrid
    Friend WithEvents DatabaseUltraGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CtrlEvaluatorDatabase11 As Galtarix.Locator.AddressEval.ctrlEvaluatorDatabase1
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnSelImportFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtImportFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DatabaseUltraGrid1 As UltraGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMappingWarning As System.Windows.Forms.Label
    Friend WithEvents ep1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents grpMinimalConfidence As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbMinConfNumeric As Galtarix.Shared.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMinConfNumeric As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tbMinConfOtherText As Galtarix.Shared.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMinConfOtherText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgEvalAddress))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtImportFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSelImportFile = New Infragistics.Win.Misc.UltraButton
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.DatabaseUltraGrid1 = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.CtrlEvaluatorDatabase11 = New Galtarix.Locator.AddressEval.ctrlEvaluatorDatabase1
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpMinimalConfidence = New Infragistics.Win.Misc.UltraGroupBox
        Me.tbMinConfNumeric = New Galtarix.Shared.TrackBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtMinConfOtherText = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinConfNumeric = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tbMinConfOtherText = New Galtarix.Shared.TrackBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblMappingWarning = New System.Windows.Forms.Label
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.CtrlMappingGrid2 = New Galtarix.Locator.AddressEval.ctrlMappingGrid
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.DatabaseUltraGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TestButtons1 = New Galtarix.Locator.TestButtons
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ep1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.DatabaseUltraGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.grpMinimalConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMinimalConfidence.SuspendLayout()
        CType(Me.txtMinConfOtherText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinConfNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.DatabaseUltraGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.txtImportFile)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.btnSelImportFile)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox3)
        Me.UltraTabPageControl1.Controls.Add(Me.CtrlEvaluatorDatabase11)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'txtImportFile
        '
        resources.ApplyResources(Me.txtImportFile, "txtImportFile")
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnSelImportFile
        '
        resources.ApplyResources(Me.btnSelImportFile, "btnSelImportFile")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnSelImportFile.Appearance = Appearance1
        Me.btnSelImportFile.Name = "btnSelImportFile"
        '
        'UltraGroupBox3
        '
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoft
        Me.UltraGroupBox3.Controls.Add(Me.DatabaseUltraGrid1)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'DatabaseUltraGrid1
        '
        Appearance15.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance15.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance15, "Appearance2")
        Appearance15.ForceApplyResources = "FontData|"
        Me.DatabaseUltraGrid1.DisplayLayout.Appearance = Appearance15
        Me.DatabaseUltraGrid1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.DatabaseUltraGrid1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance16.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance16.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance16, "Appearance3")
        Appearance16.ForceApplyResources = "FontData|"
        Me.DatabaseUltraGrid1.DisplayLayout.Override.CardAreaAppearance = Appearance16
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance17.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance17.FontData.Name = resources.GetString("resource.Name")
        Appearance17.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance17.ForeColor = System.Drawing.Color.White
        Appearance17.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        resources.ApplyResources(Appearance17, "Appearance4")
        Appearance17.ForceApplyResources = ""
        Me.DatabaseUltraGrid1.DisplayLayout.Override.HeaderAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance18.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance18.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance18, "Appearance5")
        Appearance18.ForceApplyResources = "FontData|"
        Me.DatabaseUltraGrid1.DisplayLayout.Override.RowSelectorAppearance = Appearance18
        Me.DatabaseUltraGrid1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance19.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance19.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance19, "Appearance6")
        Appearance19.ForceApplyResources = "FontData|"
        Me.DatabaseUltraGrid1.DisplayLayout.Override.SelectedRowAppearance = Appearance19
        resources.ApplyResources(Me.DatabaseUltraGrid1, "DatabaseUltraGrid1")
        Me.DatabaseUltraGrid1.Name = "DatabaseUltraGrid1"
        '
        'CtrlEvaluatorDatabase11
        '
        resources.ApplyResources(Me.CtrlEvaluatorDatabase11, "CtrlEvaluatorDatabase11")
        Me.CtrlEvaluatorDatabase11.BackColor = System.Drawing.Color.Transparent
        Me.CtrlEvaluatorDatabase11.Name = "CtrlEvaluatorDatabase11"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.grpMinimalConfidence)
        Me.UltraTabPageControl3.Controls.Add(Me.lblMappingWarning)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraGroupBox2)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'grpMinimalConfidence
        '
        resources.ApplyResources(Me.grpMinimalConfidence, "grpMinimalConfidence")
        Me.grpMinimalConfidence.Controls.Add(Me.tbMinConfNumeric)
        Me.grpMinimalConfidence.Controls.Add(Me.Label2)
        Me.grpMinimalConfidence.Controls.Add(Me.txtMinConfOtherText)
        Me.grpMinimalConfidence.Controls.Add(Me.txtMinConfNumeric)
        Me.grpMinimalConfidence.Controls.Add(Me.tbMinConfOtherText)
        Me.grpMinimalConfidence.Controls.Add(Me.Label3)
        Me.grpMinimalConfidence.Name = "grpMinimalConfidence"
        Me.grpMinimalConfidence.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'tbMinConfNumeric
        '
        Me.tbMinConfNumeric.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConfNumeric, "tbMinConfNumeric")
        Me.tbMinConfNumeric.LargeChange = 10
        Me.tbMinConfNumeric.Maximum = 100
        Me.tbMinConfNumeric.Name = "tbMinConfNumeric"
        Me.tbMinConfNumeric.TickFrequency = 10
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtMinConfOtherText
        '
        resources.ApplyResources(Me.txtMinConfOtherText, "txtMinConfOtherText")
        Me.txtMinConfOtherText.Name = "txtMinConfOtherText"
        '
        'txtMinConfNumeric
        '
        resources.ApplyResources(Me.txtMinConfNumeric, "txtMinConfNumeric")
        Me.txtMinConfNumeric.Name = "txtMinConfNumeric"
        '
        'tbMinConfOtherText
        '
        Me.tbMinConfOtherText.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConfOtherText, "tbMinConfOtherText")
        Me.tbMinConfOtherText.LargeChange = 10
        Me.tbMinConfOtherText.Maximum = 100
        Me.tbMinConfOtherText.Name = "tbMinConfOtherText"
        Me.tbMinConfOtherText.TickFrequency = 10
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lblMappingWarning
        '
        Me.lblMappingWarning.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMappingWarning, "lblMappingWarning")
        Me.lblMappingWarning.Name = "lblMappingWarning"
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.CtrlMappingGrid2)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'CtrlMappingGrid2
        '
        resources.ApplyResources(Me.CtrlMappingGrid2, "CtrlMappingGrid2")
        Me.CtrlMappingGrid2.FieldNames = Nothing
        Me.CtrlMappingGrid2.Name = "CtrlMappingGrid2"
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoft
        Me.UltraGroupBox2.Controls.Add(Me.DatabaseUltraGrid)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'DatabaseUltraGrid
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Me.DatabaseUltraGrid.DisplayLayout.Appearance = Appearance2
        Me.DatabaseUltraGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.DatabaseUltraGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.DatabaseUltraGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.DatabaseUltraGrid.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
        Appearance4.FontData.Name = resources.GetString("resource.Name1")
        Appearance4.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints1"), Single)
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.DatabaseUltraGrid.DisplayLayout.Override.HeaderAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.DatabaseUltraGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance5
        Me.DatabaseUltraGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.DatabaseUltraGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance6
        resources.ApplyResources(Me.DatabaseUltraGrid, "DatabaseUltraGrid")
        Me.DatabaseUltraGrid.Name = "DatabaseUltraGrid"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorTest1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlLocatorTest1
        '
        resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        Me.CtlLocatorTest1.HighlightAllAlternatives = True
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'UltraTabControl1
        '
        resources.ApplyResources(Me.UltraTabControl1, "UltraTabControl1")
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.False
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Mapping"
        UltraTab2.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab3.Key = "Test Results"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        Me.TestButtons1.Tag = "600"
        '
        'ep1
        '
        Me.ep1.ContainerControl = Me
        resources.ApplyResources(Me.ep1, "ep1")
        '
        'dlgEvalAddress
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TestButtons1)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgEvalAddress"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.DatabaseUltraGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.grpMinimalConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMinimalConfidence.ResumeLayout(False)
        Me.grpMinimalConfidence.PerformLayout()
        CType(Me.txtMinConfOtherText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinConfNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.DatabaseUltraGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
