<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLocInvoiceAmounts
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   Private components As System.ComponentModel.IContainer

   Friend WithEvents CtlAmountsGeneral1 As ctlAmountsGeneral
   Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
   Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
   Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
   Friend WithEvents tabInvoiceAmounts As Infragistics.Win.UltraWinTabControl.UltraTabControl
   Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
   Friend WithEvents CtlAmountTest1 As ctlAmountAdvanced
   Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
   Friend WithEvents CtlInvoiceType As ctlInvoiceType
   Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
   Friend WithEvents TestButtons1 As TestButtons
   Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
   Friend WithEvents CtlAmountValidation1 As ctlAmountValidation

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocInvoiceAmounts))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlAmountsGeneral1 = New ctlAmountsGeneral
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlInvoiceType = New ctlInvoiceType
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlAmountValidation1 = New ctlAmountValidation
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlAmountTest1 = New ctlAmountAdvanced
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlKnowledgeBase1 = New ctlKnowledgeBase
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlLocatorRegions1 = New ctlLocatorRegions
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlLocatorTest1 = New ctlLocatorTest
        Me.tabInvoiceAmounts = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TestButtons1 = New TestButtons
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabInvoiceAmounts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabInvoiceAmounts.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlAmountsGeneral1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlAmountsGeneral1
        '
        Me.CtlAmountsGeneral1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlAmountsGeneral1, "CtlAmountsGeneral1")
        Me.CtlAmountsGeneral1.Name = "CtlAmountsGeneral1"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.CtlInvoiceType)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'CtlInvoiceType
        '
        Me.CtlInvoiceType.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlInvoiceType, "CtlInvoiceType")
        Me.CtlInvoiceType.Name = "CtlInvoiceType"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.CtlAmountValidation1)
        resources.ApplyResources(Me.UltraTabPageControl6, "UltraTabPageControl6")
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        '
        'CtlAmountValidation1
        '
        resources.ApplyResources(Me.CtlAmountValidation1, "CtlAmountValidation1")
        Me.CtlAmountValidation1.Name = "CtlAmountValidation1"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlAmountTest1)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlAmountTest1
        '
        Me.CtlAmountTest1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlAmountTest1, "CtlAmountTest1")
        Me.CtlAmountTest1.Name = "CtlAmountTest1"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.CtlKnowledgeBase1)
        resources.ApplyResources(Me.UltraTabPageControl7, "UltraTabPageControl7")
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        '
        'CtlKnowledgeBase1
        '
        Me.CtlKnowledgeBase1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlKnowledgeBase1, "CtlKnowledgeBase1")
        Me.CtlKnowledgeBase1.Name = "CtlKnowledgeBase1"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.CtlLocatorRegions1)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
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
        'tabInvoiceAmounts
        '
        resources.ApplyResources(Me.tabInvoiceAmounts, "tabInvoiceAmounts")
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabPageControl1)
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabPageControl2)
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabPageControl3)
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabPageControl4)
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabPageControl6)
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabPageControl5)
        Me.tabInvoiceAmounts.Controls.Add(Me.UltraTabPageControl7)
        Me.tabInvoiceAmounts.Name = "tabInvoiceAmounts"
        Me.tabInvoiceAmounts.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabInvoiceAmounts.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabInvoiceAmounts.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Type"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab3.Key = "Validation"
        UltraTab3.TabPage = Me.UltraTabPageControl6
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab4.Key = "Options"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        UltraTab5.Key = "KnowledgeBase"
        UltraTab5.TabPage = Me.UltraTabPageControl7
        resources.ApplyResources(UltraTab5, "UltraTab7")
        UltraTab5.ForceApplyResources = ""
        UltraTab7.Key = "Regions"
        UltraTab7.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab7, "UltraTab5")
        UltraTab7.ForceApplyResources = ""
        UltraTab6.Key = "Test"
        UltraTab6.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab6, "UltraTab6")
        UltraTab6.ForceApplyResources = ""
        Me.tabInvoiceAmounts.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab7, UltraTab6})
        Me.tabInvoiceAmounts.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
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
        'dlgLocInvoiceAmounts
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabInvoiceAmounts)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocInvoiceAmounts"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabInvoiceAmounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabInvoiceAmounts.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlLocatorRegions1 As ctlLocatorRegions
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlKnowledgeBase1 As ctlKnowledgeBase
End Class
