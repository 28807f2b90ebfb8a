Partial Class dlgEvalOCRVoting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlOCRMappingGrid1 As Galtarix.Locator.OCRVotingEval.ctlOCRMappingGrid
    Friend WithEvents CtlOCRTestResult1 As Galtarix.Locator.OCRVotingEval.ctlOCRTestResult
    Friend WithEvents btnDeleteVoter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddVoter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TestButtons1 As Galtarix.Locator.TestButtons

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgEvalOCRVoting))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlOCRMappingGrid1 = New Galtarix.Locator.OCRVotingEval.ctlOCRMappingGrid
        Me.btnDeleteVoter = New Infragistics.Win.Misc.UltraButton
        Me.btnAddVoter = New Infragistics.Win.Misc.UltraButton
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.CtlOCRTestResult1 = New Galtarix.Locator.OCRVotingEval.ctlOCRTestResult
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TestButtons1 = New Galtarix.Locator.TestButtons
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CtlOCRMappingGrid1)
        Me.UltraTabPageControl1.Controls.Add(Me.btnDeleteVoter)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddVoter)
        resources.ApplyResources(Me.UltraTabPageControl1, "UltraTabPageControl1")
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        '
        'CtlOCRMappingGrid1
        '
        resources.ApplyResources(Me.CtlOCRMappingGrid1, "CtlOCRMappingGrid1")
        Me.CtlOCRMappingGrid1.BackColor = System.Drawing.Color.Transparent
        Me.CtlOCRMappingGrid1.Name = "CtlOCRMappingGrid1"
        '
        'btnDeleteVoter
        '
        resources.ApplyResources(Me.btnDeleteVoter, "btnDeleteVoter")
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.btnDeleteVoter.Appearance = Appearance1
        Me.btnDeleteVoter.Name = "btnDeleteVoter"
        '
        'btnAddVoter
        '
        resources.ApplyResources(Me.btnAddVoter, "btnAddVoter")
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnAddVoter.Appearance = Appearance2
        Me.btnAddVoter.Name = "btnAddVoter"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.CtlOCRTestResult1)
        resources.ApplyResources(Me.UltraTabPageControl2, "UltraTabPageControl2")
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        '
        'CtlOCRTestResult1
        '
        resources.ApplyResources(Me.CtlOCRTestResult1, "CtlOCRTestResult1")
        Me.CtlOCRTestResult1.Name = "CtlOCRTestResult1"
        '
        'UltraTabControl1
        '
        resources.ApplyResources(Me.UltraTabControl1, "UltraTabControl1")
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.Key = "Test Results"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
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
        'dlgEvalOCRVoting
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.TestButtons1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgEvalOCRVoting"
        Me.ShowInTaskbar = False
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
