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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocZone))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlGeneral = New Galtarix.Locator.AdvZone.ctlGeneral
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlRegistration = New Galtarix.Locator.AdvZone.ctlRegistration
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlAnchors = New Galtarix.Locator.AdvZone.ctlAnchors
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlZones = New Galtarix.Locator.AdvZone.ctlZones
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlSubfields = New Galtarix.Locator.AdvZone.ctlSubfields
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblRegInfo = New System.Windows.Forms.Label
        Me.CtlTest = New Galtarix.Locator.AdvZone.ctlTest
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabLocZone = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me._testBar = New Galtarix.Locator.TestButtons
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl9.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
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
        resources.ApplyResources(Me.CtlGeneral, "CtlGeneral")
        Me.CtlGeneral.BackColor = System.Drawing.Color.Transparent
        Me.CtlGeneral.Name = "CtlGeneral"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.CtlRegistration)
        resources.ApplyResources(Me.UltraTabPageControl4, "UltraTabPageControl4")
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        '
        'CtlRegistration
        '
        resources.ApplyResources(Me.CtlRegistration, "CtlRegistration")
        Me.CtlRegistration.BackColor = System.Drawing.Color.Transparent
        Me.CtlRegistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtlRegistration.Name = "CtlRegistration"
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.CtlAnchors)
        resources.ApplyResources(Me.UltraTabPageControl9, "UltraTabPageControl9")
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        '
        'CtlAnchors
        '
        resources.ApplyResources(Me.CtlAnchors, "CtlAnchors")
        Me.CtlAnchors.BackColor = System.Drawing.Color.Transparent
        Me.CtlAnchors.Name = "CtlAnchors"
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
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.lblRegInfo)
        Me.UltraTabPageControl5.Controls.Add(Me.CtlTest)
        resources.ApplyResources(Me.UltraTabPageControl5, "UltraTabPageControl5")
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        '
        'lblRegInfo
        '
        resources.ApplyResources(Me.lblRegInfo, "lblRegInfo")
        Me.lblRegInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblRegInfo.Name = "lblRegInfo"
        '
        'CtlTest
        '
        resources.ApplyResources(Me.CtlTest, "CtlTest")
        Me.CtlTest.BackColor = System.Drawing.Color.Transparent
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
        Me.tabLocZone.Controls.Add(Me.UltraTabPageControl9)
        Me.tabLocZone.Name = "tabLocZone"
        Me.tabLocZone.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabLocZone.ShowTabListButton = Infragistics.Win.DefaultableBoolean.False
        Me.tabLocZone.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Registration"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab8.Key = "Anchoring"
        UltraTab8.TabPage = Me.UltraTabPageControl9
        resources.ApplyResources(UltraTab8, "UltraTab8")
        UltraTab8.ForceApplyResources = ""
        UltraTab3.Key = "Zones"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        UltraTab4.Key = "Subfields"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab4, "UltraTab4")
        UltraTab4.ForceApplyResources = ""
        UltraTab5.Key = "Test Results"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        resources.ApplyResources(UltraTab5, "UltraTab5")
        UltraTab5.ForceApplyResources = ""
        Me.tabLocZone.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab8, UltraTab3, UltraTab4, UltraTab5})
        Me.tabLocZone.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabPageControl6
        '
        resources.ApplyResources(Me.UltraTabPageControl6, "UltraTabPageControl6")
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        '
        '_testBar
        '
        resources.ApplyResources(Me._testBar, "_testBar")
        Me._testBar.Name = "_testBar"
        Me._testBar.Tag = "600"
        '
        'dlgLocZone
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me._testBar)
        Me.Controls.Add(Me.tabLocZone)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocZone"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.tabLocZone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocZone.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblRegInfo As System.Windows.Forms.Label
    Friend WithEvents CtlTest As Galtarix.Locator.AdvZone.ctlTest
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlSubfields As Galtarix.Locator.AdvZone.ctlSubfields
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlZones As Galtarix.Locator.AdvZone.ctlZones
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlGeneral As Galtarix.Locator.AdvZone.ctlGeneral
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabLocZone As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlAnchors As Galtarix.Locator.AdvZone.ctlAnchors
    Friend WithEvents UltraTabPageControl9 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlRegistration As Galtarix.Locator.AdvZone.ctlRegistration
    Friend WithEvents _testBar As Galtarix.Locator.TestButtons
End Class
