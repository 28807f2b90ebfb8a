Imports Infragistics.Win.UltraWinTabs

Partial Class dlgLocOrderDates
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
    Friend WithEvents CtlOrderDateGeneral1 As ctlOrderDateGeneral
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabLocOrderDates As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlOrderAdvanced1 As ctlOrderAdvanced
    Friend WithEvents TestButtons1 As TestButtons

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocOrderDates))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlOrderDateGeneral1 = New ctlOrderDateGeneral()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlOrderAdvanced1 = New ctlOrderAdvanced()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlKnowledgeBase1 = New ctlKnowledgeBase()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorRegions1 = New ctlLocatorRegions()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorTest1 = New ctlLocatorTest()
        Me.tabLocOrderDates = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TestButtons1 = New TestButtons()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabLocOrderDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocOrderDates.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlOrderDateGeneral1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlOrderDateGeneral1
        '
        Me.CtlOrderDateGeneral1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlOrderDateGeneral1, "CtlOrderDateGeneral1")
        Me.CtlOrderDateGeneral1.Name = "CtlOrderDateGeneral1"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.CtlOrderAdvanced1)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'CtlOrderAdvanced1
        '
        Me.CtlOrderAdvanced1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlOrderAdvanced1, "CtlOrderAdvanced1")
        Me.CtlOrderAdvanced1.Name = "CtlOrderAdvanced1"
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
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlLocatorRegions1)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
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
        'tabLocOrderDates
        '
        resources.ApplyResources(Me.tabLocOrderDates, "tabLocOrderDates")
        Me.tabLocOrderDates.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLocOrderDates.Controls.Add(Me.UltraTabPageControl1)
        Me.tabLocOrderDates.Controls.Add(Me.UltraTabPageControl2)
        Me.tabLocOrderDates.Controls.Add(Me.UltraTabPageControl4)
        Me.tabLocOrderDates.Controls.Add(Me.UltraTabPageControl3)
        Me.tabLocOrderDates.Controls.Add(Me.UltraTabPageControl5)
        Me.tabLocOrderDates.Name = "tabLocOrderDates"
        Me.tabLocOrderDates.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocOrderDates.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabLocOrderDates.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Advanced"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab5.Key = "KnowledgeBase"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab5, "UltraTab5")
        UltraTab5.ForceApplyResources = ""
        UltraTab3.Key = "Regions"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab4.Key = "Test"
        UltraTab4.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        Me.tabLocOrderDates.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab5, UltraTab3, UltraTab4})
        Me.tabLocOrderDates.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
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
        'dlgLocOrderDates
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabLocOrderDates)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocOrderDates"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabLocOrderDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocOrderDates.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlLocatorRegions1 As ctlLocatorRegions
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlKnowledgeBase1 As ctlKnowledgeBase
End Class
