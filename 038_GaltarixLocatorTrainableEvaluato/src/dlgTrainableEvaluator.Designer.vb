<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgTrainableEvaluator
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgTrainableEvaluator))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlSubfields = New Galtarix.Locator.TrainableEvaluator.ctlSubFields()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabLocator = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.testBar = New Galtarix.Locator.TestButtons()
        Me.CtlLocatorTest = New Galtarix.Locator.ctlLocatorIndependentSubfieldsTest()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabLocator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocator.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlSubfields)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlSubfields
        '
        Me.CtlSubfields.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlSubfields, "CtlSubfields")
        Me.CtlSubfields.Name = "CtlSubfields"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorTest)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'tabLocator
        '
        resources.ApplyResources(Me.tabLocator, "tabLocator")
        Me.tabLocator.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLocator.Controls.Add(Me.UltraTabPageControl1)
        Me.tabLocator.Controls.Add(Me.UltraTabPageControl2)
        Me.tabLocator.Name = "tabLocator"
        Me.tabLocator.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocator.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabLocator.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "TAB_GENERAL"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "TAB_TEST"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.tabLocator.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabLocator.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'testBar
        '
        resources.ApplyResources(Me.testBar, "testBar")
        Me.testBar.Name = "testBar"
        '
        'CtlLocatorTest
        '
        Me.CtlLocatorTest.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorTest, "CtlLocatorTest")
        Me.CtlLocatorTest.HighlightAllAlternatives = True
        Me.CtlLocatorTest.Name = "CtlLocatorTest"
        '
        'dlgTrainableEvaluator
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.testBar)
        Me.Controls.Add(Me.tabLocator)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgTrainableEvaluator"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabLocator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocator.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabLocator As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents testBar As TestButtons
    Friend WithEvents CtlSubfields As Galtarix.Locator.TrainableEvaluator.ctlSubFields
    Friend WithEvents CtlLocatorTest As Galtarix.Locator.ctlLocatorIndependentSubfieldsTest


End Class
