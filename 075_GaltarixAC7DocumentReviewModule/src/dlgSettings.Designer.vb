Partial Class dlgSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton

    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSettings))
        Appearance1 = New Infragistics.Win.Appearance()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löscht alle Einstellungen und setzt sie zurück auf den Auslieferungszustand.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Me.tabPageSettings.AccessibleDescription = Nothing
        Me.tabPageSettings.AccessibleName = Nothing
        resources.ApplyResources(Me.tabPageSettings, "tabPageSettings")
        Me.tabPageSettings.Controls.Add(Me.CtlDocumentReviewSettings1)
        Me.tabPageSettings.Font = Nothing
        Me.tabPageSettings.Name = "tabPageSettings"
        '
        'CtlDocumentReviewSettings1
        '
        Me.CtlDocumentReviewSettings1.AccessibleDescription = Nothing
        Me.CtlDocumentReviewSettings1.AccessibleName = Nothing
        resources.ApplyResources(Me.CtlDocumentReviewSettings1, "CtlDocumentReviewSettings1")
        Me.CtlDocumentReviewSettings1.BackColor = System.Drawing.SystemColors.Control
        Me.CtlDocumentReviewSettings1.BackgroundImage = Nothing
        Me.CtlDocumentReviewSettings1.Font = Nothing
        Me.CtlDocumentReviewSettings1.MinimumSize = New System.Drawing.Size(462, 380)
        Me.CtlDocumentReviewSettings1.Name = "CtlDocumentReviewSettings1"
        '
        'tabPageCustomizeHotkeys
        '
        Me.tabPageCustomizeHotkeys.AccessibleDescription = Nothing
        Me.tabPageCustomizeHotkeys.AccessibleName = Nothing
        resources.ApplyResources(Me.tabPageCustomizeHotkeys, "tabPageCustomizeHotkeys")
        Me.tabPageCustomizeHotkeys.Controls.Add(Me.CtlCustomizeHotkeysGrid1)
        Me.tabPageCustomizeHotkeys.Font = Nothing
        Me.tabPageCustomizeHotkeys.Name = "tabPageCustomizeHotkeys"
        '
        'CtlCustomizeHotkeysGrid1
        '
        Me.CtlCustomizeHotkeysGrid1.AccessibleDescription = Nothing
        Me.CtlCustomizeHotkeysGrid1.AccessibleName = Nothing
        resources.ApplyResources(Me.CtlCustomizeHotkeysGrid1, "CtlCustomizeHotkeysGrid1")
        Me.CtlCustomizeHotkeysGrid1.BackgroundImage = Nothing
        Me.CtlCustomizeHotkeysGrid1.DataSource = CType(resources.GetObject("CtlCustomizeHotkeysGrid1.DataSource"), Object)
        Me.CtlCustomizeHotkeysGrid1.Font = Nothing
        Me.CtlCustomizeHotkeysGrid1.Name = "CtlCustomizeHotkeysGrid1"
        '
        'btnOK
        '
        Me.btnOK.AccessibleDescription = Nothing
        Me.btnOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackgroundImage = Nothing
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = Nothing
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'btnHelp
        '
        Me.btnHelp.AccessibleDescription = Nothing
        Me.btnHelp.AccessibleName = Nothing
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.btnHelp.Appearance = Appearance1
        Me.btnHelp.BackgroundImage = Nothing
        Me.btnHelp.Font = Nothing
        Me.btnHelp.Name = "btnHelp"
        '
        'tabControl
        '
        Me.tabControl.AccessibleDescription = Nothing
        Me.tabControl.AccessibleName = Nothing
        resources.ApplyResources(Me.tabControl, "tabControl")
        Me.tabControl.BackgroundImage = Nothing
        Me.tabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabControl.Controls.Add(Me.tabPageSettings)
        Me.tabControl.Controls.Add(Me.tabPageCustomizeHotkeys)
        Me.tabControl.Font = Nothing
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        UltraTab6.Key = "tabSettings"
        UltraTab6.TabPage = Me.tabPageSettings
        resources.ApplyResources(UltraTab6, "UltraTab1")
        UltraTab6.ForceApplyResources = ""
        UltraTab7.AllowClosing = Infragistics.Win.DefaultableBoolean.[True]
        UltraTab7.Key = "tabCustomizeShortcuts"
        UltraTab7.TabPage = Me.tabPageCustomizeHotkeys
        resources.ApplyResources(UltraTab7, "UltraTab2")
        UltraTab7.ForceApplyResources = ""
        Me.tabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab7})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.AccessibleDescription = Nothing
        Me.UltraTabSharedControlsPage1.AccessibleName = Nothing
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        Me.UltraTabSharedControlsPage1.Font = Nothing
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'btnReset
        '
        Me.btnReset.AccessibleDescription = Nothing
        Me.btnReset.AccessibleName = Nothing
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.BackgroundImage = Nothing
        Me.btnReset.Font = Nothing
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
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = Nothing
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
