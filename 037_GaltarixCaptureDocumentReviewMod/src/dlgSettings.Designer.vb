<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSettings))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Deletes any changes made and reverts back to the default shortcut key and hot key setti" & _
                "ngs.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.tabPageSettings = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlDocumentReviewSettings1 = New Galtarix.DocumentReview.ctlDocumentReviewSettings()
        Me.tabPageCustomizeHotkeys = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CtlCustomizeHotkeysGrid1 = New Galtarix.Shared.ctlCustomizeHotkeysGrid()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.tabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.btnReset = New Infragistics.Win.Misc.UltraButton()
        Me.tooltipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tabPageSettings.SuspendLayout()
        Me.tabPageCustomizeHotkeys.SuspendLayout()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageSettings
        '
        Me.tabPageSettings.Controls.Add(Me.CtlDocumentReviewSettings1)
        resources.ApplyResources(Me.tabPageSettings, "tabPageSettings")
        Me.tabPageSettings.Name = "tabPageSettings"
        '
        'CtlDocumentReviewSettings1
        '
        resources.ApplyResources(Me.CtlDocumentReviewSettings1, "CtlDocumentReviewSettings1")
        Me.CtlDocumentReviewSettings1.BackColor = System.Drawing.SystemColors.Control
        Me.CtlDocumentReviewSettings1.Name = "CtlDocumentReviewSettings1"
        '
        'tabPageCustomizeHotkeys
        '
        Me.tabPageCustomizeHotkeys.Controls.Add(Me.CtlCustomizeHotkeysGrid1)
        resources.ApplyResources(Me.tabPageCustomizeHotkeys, "tabPageCustomizeHotkeys")
        Me.tabPageCustomizeHotkeys.Name = "tabPageCustomizeHotkeys"
        '
        'CtlCustomizeHotkeysGrid1
        '
        Me.CtlCustomizeHotkeysGrid1.DataSource = Nothing
        resources.ApplyResources(Me.CtlCustomizeHotkeysGrid1, "CtlCustomizeHotkeysGrid1")
        Me.CtlCustomizeHotkeysGrid1.Name = "CtlCustomizeHotkeysGrid1"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.Name = "btnHelp"
        '
        'tabControl
        '
        resources.ApplyResources(Me.tabControl, "tabControl")
        Me.tabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabControl.Controls.Add(Me.tabPageSettings)
        Me.tabControl.Controls.Add(Me.tabPageCustomizeHotkeys)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        UltraTab1.Key = "tabSettings"
        UltraTab1.TabPage = Me.tabPageSettings
        resources.ApplyResources(UltraTab1, "UltraTab1")
        UltraTab1.ForceApplyResources = ""
        UltraTab2.AllowClosing = Infragistics.Win.DefaultableBoolean.[True]
        UltraTab2.Key = "tabCustomizeShortcuts"
        UltraTab2.TabPage = Me.tabPageCustomizeHotkeys
        resources.ApplyResources(UltraTab2, "UltraTab2")
        UltraTab2.ForceApplyResources = ""
        Me.tabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.Name = "btnReset"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.tooltipManager.SetUltraToolTip(Me.btnReset, UltraToolTipInfo1)
        '
        'tooltipManager
        '
        Me.tooltipManager.AutoPopDelay = 7000
        Me.tooltipManager.ContainingControl = Me
        Me.tooltipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.tooltipManager.InitialDelay = 1200
        '
        'dlgSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSettings"
        Me.ShowInTaskbar = False
        Me.tabPageSettings.ResumeLayout(False)
        Me.tabPageCustomizeHotkeys.ResumeLayout(False)
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageSettings As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlDocumentReviewSettings1 As Galtarix.DocumentReview.ctlDocumentReviewSettings
    Friend WithEvents tabPageCustomizeHotkeys As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CtlCustomizeHotkeysGrid1 As Galtarix.Shared.ctlCustomizeHotkeysGrid
    Friend WithEvents btnReset As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tooltipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
