<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgLocFormat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Diese Methode ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocFormat))
      Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
      Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
      Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
      Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
      Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
      Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
      Me.TabGeneral = New Galtarix.Locator.Format.TabGeneral()
      Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
      Me.CtlLocFormatDef1 = New Galtarix.Locator.Format.ctlLocFormatDef()
      Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
      Me.CtlLocEvalDef1 = New Galtarix.Locator.Format.ctlLocEvalDef()
      Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
      Me.CtlLocatorRegions1 = New Galtarix.Locator.ctlLocatorRegions()
      Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
      Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest()
      Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
      Me.dlgLocFormat_Fill_Panel = New System.Windows.Forms.Panel()
      Me.TestBar = New Galtarix.Locator.TestButtons()
      Me.tabFormatLoc = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
      Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
      Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
      Me.epRegularExpression = New System.Windows.Forms.ErrorProvider(Me.components)
      Me.UltraTabPageControl5.SuspendLayout
      Me.UltraTabPageControl1.SuspendLayout
      Me.UltraTabPageControl2.SuspendLayout
      Me.UltraTabPageControl3.SuspendLayout
      Me.UltraTabPageControl4.SuspendLayout
      Me.dlgLocFormat_Fill_Panel.SuspendLayout
      CType(Me.tabFormatLoc,System.ComponentModel.ISupportInitialize).BeginInit
      Me.tabFormatLoc.SuspendLayout
      CType(Me.epRegularExpression,System.ComponentModel.ISupportInitialize).BeginInit
      Me.SuspendLayout
      '
      'UltraTabPageControl5
      '
      resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
      Me.UltraTabPageControl5.Controls.Add(Me.TabGeneral)
      Me.epRegularExpression.SetError(Me.UltraTabPageControl5, resources.GetString("UltraTabPageControl5.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.UltraTabPageControl5, CType(resources.GetObject("UltraTabPageControl5.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.UltraTabPageControl5, CType(resources.GetObject("UltraTabPageControl5.IconPadding"),Integer))
      Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
      '
      'TabGeneral
      '
      resources.ApplyResources(Me.TabGeneral, "TabGeneral")
      Me.epRegularExpression.SetError(Me.TabGeneral, resources.GetString("TabGeneral.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.TabGeneral, CType(resources.GetObject("TabGeneral.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.TabGeneral, CType(resources.GetObject("TabGeneral.IconPadding"),Integer))
      Me.TabGeneral.Name = "TabGeneral"
      '
      'UltraTabPageControl1
      '
      resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
      Me.UltraTabPageControl1.Controls.Add(Me.CtlLocFormatDef1)
      Me.epRegularExpression.SetError(Me.UltraTabPageControl1, resources.GetString("UltraTabPageControl1.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.UltraTabPageControl1, CType(resources.GetObject("UltraTabPageControl1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.UltraTabPageControl1, CType(resources.GetObject("UltraTabPageControl1.IconPadding"),Integer))
      Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
      '
      'CtlLocFormatDef1
      '
      resources.ApplyResources(Me.CtlLocFormatDef1, "CtlLocFormatDef1")
      Me.CtlLocFormatDef1.BackColor = System.Drawing.Color.Transparent
      Me.epRegularExpression.SetError(Me.CtlLocFormatDef1, resources.GetString("CtlLocFormatDef1.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.CtlLocFormatDef1, CType(resources.GetObject("CtlLocFormatDef1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.CtlLocFormatDef1, CType(resources.GetObject("CtlLocFormatDef1.IconPadding"),Integer))
      Me.CtlLocFormatDef1.Name = "CtlLocFormatDef1"
      '
      'UltraTabPageControl2
      '
      resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
      Me.UltraTabPageControl2.Controls.Add(Me.CtlLocEvalDef1)
      Me.epRegularExpression.SetError(Me.UltraTabPageControl2, resources.GetString("UltraTabPageControl2.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.UltraTabPageControl2, CType(resources.GetObject("UltraTabPageControl2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.UltraTabPageControl2, CType(resources.GetObject("UltraTabPageControl2.IconPadding"),Integer))
      Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
      '
      'CtlLocEvalDef1
      '
      resources.ApplyResources(Me.CtlLocEvalDef1, "CtlLocEvalDef1")
      Me.CtlLocEvalDef1.BackColor = System.Drawing.Color.Transparent
      Me.epRegularExpression.SetError(Me.CtlLocEvalDef1, resources.GetString("CtlLocEvalDef1.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.CtlLocEvalDef1, CType(resources.GetObject("CtlLocEvalDef1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.CtlLocEvalDef1, CType(resources.GetObject("CtlLocEvalDef1.IconPadding"),Integer))
      Me.CtlLocEvalDef1.Name = "CtlLocEvalDef1"
      '
      'UltraTabPageControl3
      '
      resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
      Me.UltraTabPageControl3.Controls.Add(Me.CtlLocatorRegions1)
      Me.epRegularExpression.SetError(Me.UltraTabPageControl3, resources.GetString("UltraTabPageControl3.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.UltraTabPageControl3, CType(resources.GetObject("UltraTabPageControl3.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.UltraTabPageControl3, CType(resources.GetObject("UltraTabPageControl3.IconPadding"),Integer))
      Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
      '
      'CtlLocatorRegions1
      '
      resources.ApplyResources(Me.CtlLocatorRegions1, "CtlLocatorRegions1")
      Me.CtlLocatorRegions1.BackColor = System.Drawing.Color.Transparent
      Me.epRegularExpression.SetError(Me.CtlLocatorRegions1, resources.GetString("CtlLocatorRegions1.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.CtlLocatorRegions1, CType(resources.GetObject("CtlLocatorRegions1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.CtlLocatorRegions1, CType(resources.GetObject("CtlLocatorRegions1.IconPadding"),Integer))
      Me.CtlLocatorRegions1.Name = "CtlLocatorRegions1"
      '
      'UltraTabPageControl4
      '
      resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
      Me.UltraTabPageControl4.Controls.Add(Me.CtlLocatorTest1)
      Me.epRegularExpression.SetError(Me.UltraTabPageControl4, resources.GetString("UltraTabPageControl4.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.UltraTabPageControl4, CType(resources.GetObject("UltraTabPageControl4.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.UltraTabPageControl4, CType(resources.GetObject("UltraTabPageControl4.IconPadding"),Integer))
      Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
      '
      'CtlLocatorTest1
      '
      resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
      Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
      Me.epRegularExpression.SetError(Me.CtlLocatorTest1, resources.GetString("CtlLocatorTest1.Error"))
      Me.CtlLocatorTest1.HighlightAllAlternatives = true
      Me.epRegularExpression.SetIconAlignment(Me.CtlLocatorTest1, CType(resources.GetObject("CtlLocatorTest1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.CtlLocatorTest1, CType(resources.GetObject("CtlLocatorTest1.IconPadding"),Integer))
      Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
      '
      'ImageList1
      '
      Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
      Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
      Me.ImageList1.Images.SetKeyName(0, "")
      Me.ImageList1.Images.SetKeyName(1, "")
      Me.ImageList1.Images.SetKeyName(2, "")
      Me.ImageList1.Images.SetKeyName(3, "")
      '
      'dlgLocFormat_Fill_Panel
      '
      resources.ApplyResources(Me.dlgLocFormat_Fill_Panel, "dlgLocFormat_Fill_Panel")
      Me.dlgLocFormat_Fill_Panel.Controls.Add(Me.TestBar)
      Me.dlgLocFormat_Fill_Panel.Controls.Add(Me.tabFormatLoc)
      Me.dlgLocFormat_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
      Me.epRegularExpression.SetError(Me.dlgLocFormat_Fill_Panel, resources.GetString("dlgLocFormat_Fill_Panel.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.dlgLocFormat_Fill_Panel, CType(resources.GetObject("dlgLocFormat_Fill_Panel.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.dlgLocFormat_Fill_Panel, CType(resources.GetObject("dlgLocFormat_Fill_Panel.IconPadding"),Integer))
      Me.dlgLocFormat_Fill_Panel.Name = "dlgLocFormat_Fill_Panel"
      '
      'TestBar
      '
      resources.ApplyResources(Me.TestBar, "TestBar")
      Me.epRegularExpression.SetError(Me.TestBar, resources.GetString("TestBar.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.TestBar, CType(resources.GetObject("TestBar.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.TestBar, CType(resources.GetObject("TestBar.IconPadding"),Integer))
      Me.TestBar.Name = "TestBar"
      Me.TestBar.Tag = "600"
      '
      'tabFormatLoc
      '
      resources.ApplyResources(Me.tabFormatLoc, "tabFormatLoc")
      Me.tabFormatLoc.Controls.Add(Me.UltraTabSharedControlsPage1)
      Me.tabFormatLoc.Controls.Add(Me.UltraTabPageControl1)
      Me.tabFormatLoc.Controls.Add(Me.UltraTabPageControl2)
      Me.tabFormatLoc.Controls.Add(Me.UltraTabPageControl3)
      Me.tabFormatLoc.Controls.Add(Me.UltraTabPageControl4)
      Me.tabFormatLoc.Controls.Add(Me.UltraTabPageControl5)
      Me.epRegularExpression.SetError(Me.tabFormatLoc, resources.GetString("tabFormatLoc.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.tabFormatLoc, CType(resources.GetObject("tabFormatLoc.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.tabFormatLoc, CType(resources.GetObject("tabFormatLoc.IconPadding"),Integer))
      Me.tabFormatLoc.ImageList = Me.ImageList1
      Me.tabFormatLoc.Name = "tabFormatLoc"
      Me.tabFormatLoc.NavigationStyle = CType(2, Infragistics.Win.UltraWinTabControl.NavigationStyle)
      Me.tabFormatLoc.SharedControlsPage = Me.UltraTabSharedControlsPage1
      Me.tabFormatLoc.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
      Me.tabFormatLoc.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
      UltraTab3.Key = "General"
      UltraTab3.TabPage = Me.UltraTabPageControl5
      resources.ApplyResources(UltraTab3, "UltraTab5")
      UltraTab3.ForceApplyResources = ""
      UltraTab1.Key = "Formats"
      UltraTab1.TabPage = Me.UltraTabPageControl1
      resources.ApplyResources(UltraTab1, "UltraTab1")
      UltraTab1.ForceApplyResources = ""
      UltraTab2.Key = "Evaluation Settings"
      UltraTab2.TabPage = Me.UltraTabPageControl2
      resources.ApplyResources(UltraTab2, "UltraTab2")
      UltraTab2.ForceApplyResources = ""
      UltraTab4.Key = "Regions"
      UltraTab4.TabPage = Me.UltraTabPageControl3
      resources.ApplyResources(UltraTab4, "UltraTab3")
      UltraTab4.ForceApplyResources = ""
      UltraTab5.Key = "Test Results"
      UltraTab5.TabPage = Me.UltraTabPageControl4
      resources.ApplyResources(UltraTab5, "UltraTab4")
      UltraTab5.ForceApplyResources = ""
      Me.tabFormatLoc.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab1, UltraTab2, UltraTab4, UltraTab5})
      Me.tabFormatLoc.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
      '
      'UltraTabSharedControlsPage1
      '
      resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
      Me.epRegularExpression.SetError(Me.UltraTabSharedControlsPage1, resources.GetString("UltraTabSharedControlsPage1.Error"))
      Me.epRegularExpression.SetIconAlignment(Me.UltraTabSharedControlsPage1, CType(resources.GetObject("UltraTabSharedControlsPage1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
      Me.epRegularExpression.SetIconPadding(Me.UltraTabSharedControlsPage1, CType(resources.GetObject("UltraTabSharedControlsPage1.IconPadding"),Integer))
      Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
      '
      'OpenFileDialog1
      '
      resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
      '
      'epRegularExpression
      '
      Me.epRegularExpression.ContainerControl = Me
      resources.ApplyResources(Me.epRegularExpression, "epRegularExpression")
      '
      'dlgLocFormat
      '
      resources.ApplyResources(Me, "$this")
      Me.Controls.Add(Me.dlgLocFormat_Fill_Panel)
      Me.KeyPreview = true
      Me.MaximizeBox = false
      Me.MinimizeBox = false
      Me.Name = "dlgLocFormat"
      Me.ShowInTaskbar = false
      Me.UltraTabPageControl5.ResumeLayout(false)
      Me.UltraTabPageControl1.ResumeLayout(false)
      Me.UltraTabPageControl2.ResumeLayout(false)
      Me.UltraTabPageControl3.ResumeLayout(false)
      Me.UltraTabPageControl4.ResumeLayout(false)
      Me.dlgLocFormat_Fill_Panel.ResumeLayout(false)
      CType(Me.tabFormatLoc,System.ComponentModel.ISupportInitialize).EndInit
      Me.tabFormatLoc.ResumeLayout(false)
      CType(Me.epRegularExpression,System.ComponentModel.ISupportInitialize).EndInit
      Me.ResumeLayout(false)

    End Sub

    Friend WithEvents dlgLocFormat_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
    Friend WithEvents epRegularExpression As System.Windows.Forms.ErrorProvider
    Friend WithEvents CtlLocFormatDef1 As ctlLocFormatDef
    Friend WithEvents CtlLocEvalDef1 As ctlLocEvalDef
    Friend WithEvents CtlLocatorRegions1 As ctlLocatorRegions
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabFormatLoc As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabGeneral As TabGeneral
    Friend WithEvents TestBar As TestButtons
End Class
