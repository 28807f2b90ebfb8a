Partial Class dlgLocZone
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocZone))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlGeneral = New Galtarix.Locator.A2iAZone.ctlGeneral()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlZones = New Galtarix.Locator.A2iAZone.ctlZones()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlSubfields = New Galtarix.Locator.A2iAZone.ctlSubfields()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlCustomSubfields = New Galtarix.Locator.A2iAZone.ctlCustomSubfields()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlTest = New Galtarix.Locator.A2iAZone.ctlTest()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabLocZone = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.TestButtons1 = New Galtarix.Locator.TestButtons()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.tabLocZone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocZone.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlGeneral)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlGeneral
        '
        Me.CtlGeneral.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlGeneral, "CtlGeneral")
        Me.CtlGeneral.Name = "CtlGeneral"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlZones)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlZones
        '
        Me.CtlZones.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlZones, "CtlZones")
        Me.CtlZones.Name = "CtlZones"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlSubfields)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlSubfields
        '
        Me.CtlSubfields.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlSubfields, "CtlSubfields")
        Me.CtlSubfields.Name = "CtlSubfields"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.CtlCustomSubfields)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'CtlCustomSubfields
        '
        Me.CtlCustomSubfields.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlCustomSubfields, "CtlCustomSubfields")
        Me.CtlCustomSubfields.Name = "CtlCustomSubfields"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.CtlTest)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'CtlTest
        '
        Me.CtlTest.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlTest, "CtlTest")
        Me.CtlTest.Name = "CtlTest"
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'tabLocZone
        '
        resources.ApplyResources(Me.tabLocZone, "tabLocZone")
        Me.tabLocZone.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl1)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl2)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl3)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl5)
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl4)
        Me.tabLocZone.Name = "tabLocZone"
        Me.tabLocZone.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocZone.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabLocZone.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Zones"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab3.Key = "Subfields"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab5.Key = "CustomSubfields"
        UltraTab5.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab5, "UltraTab5")
        UltraTab5.ForceApplyResources = ""
        UltraTab4.Key = "Test Results"
        UltraTab4.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        Me.tabLocZone.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab5, UltraTab4})
        Me.tabLocZone.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'TestButtons1
        '
        resources.ApplyResources(Me.TestButtons1, "TestButtons1")
        Me.TestButtons1.Name = "TestButtons1"
        Me.TestButtons1.Tag = "600"
        '
        'dlgLocZone
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabLocZone)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocZone"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.tabLocZone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocZone.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlGeneral As Galtarix.Locator.A2iAZone.ctlGeneral
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlZones As Galtarix.Locator.A2iAZone.ctlZones
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlSubfields As Galtarix.Locator.A2iAZone.ctlSubfields
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabLocZone As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents CtlTest As Galtarix.Locator.A2iAZone.ctlTest
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlCustomSubfields As Galtarix.Locator.A2iAZone.ctlCustomSubfields
End Class
