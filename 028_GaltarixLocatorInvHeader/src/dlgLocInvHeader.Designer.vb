<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLocInvHeader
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

    Friend WithEvents tabInvHeaderLoc As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlFormatLocators1 As Galtarix.Locator.InvHeader.ctlFormatLocators
    Friend WithEvents CtlLocatorTest1 As Galtarix.Locator.ctlLocatorTest
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlFormatLocators1 = New Galtarix.Locator.InvHeader.ctlFormatLocators
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlLocatorTest1 = New Galtarix.Locator.ctlLocatorTest
        Me.tabInvHeaderLoc = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TestButtons1 = New Galtarix.Locator.TestButtons
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabInvHeaderLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabInvHeaderLoc.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlFormatLocators1)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlFormatLocators1
        '
        Me.CtlFormatLocators1.BackColor = System.Drawing.Color.Transparent
        Me.CtlFormatLocators1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlFormatLocators1.Name = "CtlFormatLocators1"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlLocatorTest1)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlLocatorTest1
        '
        Me.CtlLocatorTest1.BackColor = System.Drawing.Color.Transparent
        Me.CtlLocatorTest1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlLocatorTest1.HighlightAllAlternatives = False
        Me.CtlLocatorTest1.Name = "CtlLocatorTest1"
        '
        'tabInvHeaderLoc
        '
        Me.tabInvHeaderLoc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabInvHeaderLoc.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabInvHeaderLoc.Controls.Add(Me.UltraTabPageControl1)
        Me.tabInvHeaderLoc.Controls.Add(Me.UltraTabPageControl2)
        Me.tabInvHeaderLoc.Location = New System.Drawing.Point(4, 4)
        Me.tabInvHeaderLoc.Name = "tabInvHeaderLoc"
        Me.tabInvHeaderLoc.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabInvHeaderLoc.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabInvHeaderLoc.Size = New System.Drawing.Size(852, 476)
        Me.tabInvHeaderLoc.TabIndex = 0
        Me.tabInvHeaderLoc.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "Format Locators"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab2.Key = "Test Results"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        Me.tabInvHeaderLoc.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabInvHeaderLoc.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'TestButtons1
        '
        Me.TestButtons1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TestButtons1.Location = New System.Drawing.Point(460, 484)
        Me.TestButtons1.Name = "TestButtons1"
        Me.TestButtons1.Size = New System.Drawing.Size(396, 33)
        Me.TestButtons1.TabIndex = 1
        '
        'dlgLocInvHeader
        '
        Me.ClientSize = New System.Drawing.Size(860, 520)
        Me.Controls.Add(Me.tabInvHeaderLoc)
        Me.Controls.Add(Me.TestButtons1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLocInvHeader"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabInvHeaderLoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabInvHeaderLoc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
