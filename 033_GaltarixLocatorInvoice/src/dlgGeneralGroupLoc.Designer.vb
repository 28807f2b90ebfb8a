<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgGeneralGroupLoc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgGeneralGroupLoc))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlGeneralGroupLocGeneral2 = New Galtarix.Locator.Invoice.ctlGeneralGroupLocGeneral()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlGGLAdvanced2 = New Galtarix.Locator.Invoice.ctlGGLAdvanced()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlKnowledgeBase1 = New Galtarix.Locator.ctlKnowledgeBase()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorRegions1 = New Galtarix.Locator.ctlLocatorRegions()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabConfigGroupLoc = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.TestButtons1 = New Galtarix.Locator.TestButtons()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabConfigGroupLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfigGroupLoc.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlGeneralGroupLocGeneral2)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlGeneralGroupLocGeneral2
        '
        Me.CtlGeneralGroupLocGeneral2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlGeneralGroupLocGeneral2, "CtlGeneralGroupLocGeneral2")
        Me.CtlGeneralGroupLocGeneral2.Name = "CtlGeneralGroupLocGeneral2"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlGGLAdvanced2)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlGGLAdvanced2
        '
        Me.CtlGGLAdvanced2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlGGLAdvanced2, "CtlGGLAdvanced2")
        Me.CtlGGLAdvanced2.Name = "CtlGGLAdvanced2"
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
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'tabConfigGroupLoc
        '
        resources.ApplyResources(Me.tabConfigGroupLoc, "tabConfigGroupLoc")
        Me.tabConfigGroupLoc.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabConfigGroupLoc.Controls.Add(Me.UltraTabPageControl1)
        Me.tabConfigGroupLoc.Controls.Add(Me.UltraTabPageControl2)
        Me.tabConfigGroupLoc.Controls.Add(Me.UltraTabPageControl3)
        Me.tabConfigGroupLoc.Controls.Add(Me.UltraTabPageControl4)
        Me.tabConfigGroupLoc.Controls.Add(Me.UltraTabPageControl5)
        Me.tabConfigGroupLoc.Name = "tabConfigGroupLoc"
        Me.tabConfigGroupLoc.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabConfigGroupLoc.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabConfigGroupLoc.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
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
        Me.tabConfigGroupLoc.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab5, UltraTab3, UltraTab4})
        Me.tabConfigGroupLoc.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        Me.TestButtons1.Tag = "600"
        '
        'dlgGeneralGroupLoc
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabConfigGroupLoc)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgGeneralGroupLoc"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabConfigGroupLoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfigGroupLoc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabConfigGroupLoc As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlLocatorRegions1 As ctlLocatorRegions
    Friend WithEvents TestButtons1 As TestButtons
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlGeneralGroupLocGeneral2 As ctlGeneralGroupLocGeneral
    Friend WithEvents CtlGGLAdvanced2 As ctlGGLAdvanced
    Friend WithEvents CtlKnowledgeBase1 As ctlKnowledgeBase
End Class
