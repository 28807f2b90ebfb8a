<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLocScript
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnScript As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CtlLocatorTest1 As ctlLocatorTest
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CtlLocatorTest1_Panel As System.Windows.Forms.Panel
    Friend WithEvents CtlLocatorRegions1 As ctlLocatorRegions
    Friend WithEvents CtlFieldTypeLocScript1 As ctlFieldTypeLocScript
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabScriptLocator As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents CtlLocatorRegions1_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLocScript))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlFieldTypeLocScript1 = New Galtarix.Locator.ctlFieldTypeLocScript()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorRegions1_Panel = New System.Windows.Forms.Panel()
        Me.CtlLocatorRegions1 = New Galtarix.Locator.ctlLocatorRegions()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlLocatorTest1_Panel = New System.Windows.Forms.Panel()
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnScript = New Infragistics.Win.Misc.UltraButton()
        Me.tabScriptLocator = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.TestLocatorButton = New Galtarix.Locator.TestLocatorButton()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.CtlLocatorRegions1_Panel.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.CtlLocatorTest1_Panel.SuspendLayout()
        CType(Me.tabScriptLocator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabScriptLocator.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlFieldTypeLocScript1)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlFieldTypeLocScript1
        '
        Me.CtlFieldTypeLocScript1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlFieldTypeLocScript1, "CtlFieldTypeLocScript1")
        Me.CtlFieldTypeLocScript1.Name = "CtlFieldTypeLocScript1"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorRegions1_Panel)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlLocatorRegions1_Panel
        '
        Me.CtlLocatorRegions1_Panel.BackColor = System.Drawing.Color.Transparent
        Me.CtlLocatorRegions1_Panel.Controls.Add(Me.CtlLocatorRegions1)
        resources.ApplyResources(Me.CtlLocatorRegions1_Panel, "CtlLocatorRegions1_Panel")
        Me.CtlLocatorRegions1_Panel.Name = "CtlLocatorRegions1_Panel"
        '
        'CtlLocatorRegions1
        '
        Me.CtlLocatorRegions1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorRegions1, "CtlLocatorRegions1")
        Me.CtlLocatorRegions1.Name = "CtlLocatorRegions1"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CtlLocatorTest1_Panel)
        resources.ApplyResources(Me.UltraTabPageControl3, "UltraTabPageControl3")
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        '
        'CtlLocatorTest1_Panel
        '
        Me.CtlLocatorTest1_Panel.BackColor = System.Drawing.Color.Transparent
        Me.CtlLocatorTest1_Panel.Controls.Add(Me.CtlLocatorTest1)
        resources.ApplyResources(Me.CtlLocatorTest1_Panel, "CtlLocatorTest1_Panel")
        Me.CtlLocatorTest1_Panel.Name = "CtlLocatorTest1_Panel"
        '
        'CtlLocatorTest1
        '
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CtlLocatorTest1, "CtlLocatorTest1")
        Me.CtlLocatorTest1.HighlightAllAlternatives = True
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        '
        'btnScript
        '
        resources.ApplyResources(Me.btnScript, "btnScript")
        Me.btnScript.Name = "btnScript"
        '
        'tabScriptLocator
        '
        resources.ApplyResources(Me.tabScriptLocator, "tabScriptLocator")
        Me.tabScriptLocator.BackColorInternal = System.Drawing.SystemColors.Control
        Me.tabScriptLocator.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabScriptLocator.Controls.Add(Me.UltraTabPageControl1)
        Me.tabScriptLocator.Controls.Add(Me.UltraTabPageControl2)
        Me.tabScriptLocator.Controls.Add(Me.UltraTabPageControl3)
        Me.tabScriptLocator.Name = "tabScriptLocator"
        Me.tabScriptLocator.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabScriptLocator.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabScriptLocator.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "Field Type"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Regions"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        UltraTab3.Key = "Test"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        resources.ApplyResources(UltraTab3, "UltraTab3")
        UltraTab3.ForceApplyResources = ""
        Me.tabScriptLocator.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabScriptLocator.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'TestLocatorButton
        '
        resources.ApplyResources(Me.TestLocatorButton, "TestLocatorButton")
        Me.TestLocatorButton.LocatorName = Nothing
        Me.TestLocatorButton.Name = "TestLocatorButton"
        '
        'dlgLocScript
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TestLocatorButton)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.tabScriptLocator)
        Me.Controls.Add(Me.btnScript)
        Me.Controls.Add(Me.btnClose)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocScript"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.CtlLocatorRegions1_Panel.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.CtlLocatorTest1_Panel.ResumeLayout(False)
        CType(Me.tabScriptLocator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabScriptLocator.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TestLocatorButton As TestLocatorButton
End Class
