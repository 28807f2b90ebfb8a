Partial Class dlgLocInvoiceDates
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents CtlLocatorTest1 As Galtarix.Locator.ctlLocatorTest
    Friend WithEvents CtlInvoiceDateGeneral1 As Galtarix.Locator.Invoice.ctlInvoiceDateGeneral
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabLocInvoiceDates As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlDatesTest1 As Galtarix.Locator.Invoice.ctlInvoiceAdvanced
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocInvoiceDates))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlInvoiceDateGeneral1 = New Galtarix.Locator.Invoice.ctlInvoiceDateGeneral()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlDatesTest1 = New Galtarix.Locator.Invoice.ctlInvoiceAdvanced()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlKnowledgeBase1 = New Galtarix.Locator.ctlKnowledgeBase()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorRegions1 = New Galtarix.Locator.ctlLocatorRegions()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest()
        Me.tabLocInvoiceDates = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TestButtons1 = New Galtarix.Locator.TestButtons()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabLocInvoiceDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocInvoiceDates.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlInvoiceDateGeneral1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlInvoiceDateGeneral1
        '
        Me.CtlInvoiceDateGeneral1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlInvoiceDateGeneral1, "CtlInvoiceDateGeneral1")
        Me.CtlInvoiceDateGeneral1.Name = "CtlInvoiceDateGeneral1"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlDatesTest1)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlDatesTest1
        '
        Me.CtlDatesTest1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlDatesTest1, "CtlDatesTest1")
        Me.CtlDatesTest1.Name = "CtlDatesTest1"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.CtlKnowledgeBase1)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'CtlKnowledgeBase1
        '
        Me.CtlKnowledgeBase1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlKnowledgeBase1, "CtlKnowledgeBase1")
        Me.CtlKnowledgeBase1.Name = "CtlKnowledgeBase1"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.CtlLocatorRegions1)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'CtlLocatorRegions1
        '
        Me.CtlLocatorRegions1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorRegions1, "CtlLocatorRegions1")
        Me.CtlLocatorRegions1.Name = "CtlLocatorRegions1"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorTest1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlLocatorTest1
        '
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
        Me.CtlLocatorTest1.HighlightAllAlternatives = True
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'tabLocInvoiceDates
        '
        resources.ApplyResources(Me.tabLocInvoiceDates, "tabLocInvoiceDates")
        Me.tabLocInvoiceDates.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLocInvoiceDates.Controls.Add(Me.UltraTabPageControl1)
        Me.tabLocInvoiceDates.Controls.Add(Me.UltraTabPageControl2)
        Me.tabLocInvoiceDates.Controls.Add(Me.UltraTabPageControl3)
        Me.tabLocInvoiceDates.Controls.Add(Me.UltraTabPageControl4)
        Me.tabLocInvoiceDates.Controls.Add(Me.UltraTabPageControl5)
        Me.tabLocInvoiceDates.Name = "tabLocInvoiceDates"
        Me.tabLocInvoiceDates.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocInvoiceDates.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabLocInvoiceDates.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Advanced"
        UltraTab2.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab5.Key = "KnowledgeBase"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab5, "UltraTab5")
        UltraTab5.ForceApplyResources = ""
        UltraTab3.Key = "Regions"
        UltraTab3.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab4.Key = "Test"
        UltraTab4.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        Me.tabLocInvoiceDates.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab5, UltraTab3, UltraTab4})
        Me.tabLocInvoiceDates.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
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
        'dlgLocInvoiceDates
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabLocInvoiceDates)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocInvoiceDates"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabLocInvoiceDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocInvoiceDates.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlLocatorRegions1 As Galtarix.Locator.ctlLocatorRegions
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlKnowledgeBase1 As Galtarix.Locator.ctlKnowledgeBase
End Class
