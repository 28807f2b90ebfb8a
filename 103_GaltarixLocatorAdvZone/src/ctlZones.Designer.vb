Partial Class ctlZones
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TreeGrid As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnInsert As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSettings As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TreeGrid_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnRecogProfiles As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopyAsChild As Infragistics.Win.Misc.UltraButton

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlZones))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TreeGrid = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnSettings = New Infragistics.Win.Misc.UltraButton()
        Me.TreeGrid_Panel = New System.Windows.Forms.Panel()
        Me.btnRecogProfiles = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopyAsChild = New Infragistics.Win.Misc.UltraButton()
        Me.ShowWizardButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeGrid_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeGrid
        '
        resources.ApplyResources(Me.TreeGrid, "TreeGrid")
        Me.TreeGrid.Name = "TreeGrid"
        Me.TreeGrid.OcxState = CType(resources.GetObject("TreeGrid.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnInsert
        '
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnInsert.Appearance = Appearance1
        Me.btnInsert.Name = "btnInsert"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnDelete.Appearance = Appearance2
        Me.btnDelete.Name = "btnDelete"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        Me.btnRename.Appearance = Appearance3
        Me.btnRename.Name = "btnRename"
        '
        'btnSettings
        '
        resources.ApplyResources(Me.btnSettings, "btnSettings")
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        Me.btnSettings.Appearance = Appearance4
        Me.btnSettings.Name = "btnSettings"
        '
        'TreeGrid_Panel
        '
        resources.ApplyResources(Me.TreeGrid_Panel, "TreeGrid_Panel")
        Me.TreeGrid_Panel.Controls.Add(Me.TreeGrid)
        Me.TreeGrid_Panel.Name = "TreeGrid_Panel"
        '
        'btnRecogProfiles
        '
        resources.ApplyResources(Me.btnRecogProfiles, "btnRecogProfiles")
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        Me.btnRecogProfiles.Appearance = Appearance5
        Me.btnRecogProfiles.Name = "btnRecogProfiles"
        '
        'btnCopyAsChild
        '
        resources.ApplyResources(Me.btnCopyAsChild, "btnCopyAsChild")
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        Me.btnCopyAsChild.Appearance = Appearance6
        Me.btnCopyAsChild.Name = "btnCopyAsChild"
        '
        'ShowWizardButton
        '
        resources.ApplyResources(Me.ShowWizardButton, "ShowWizardButton")
        Appearance7.Image = resources.GetObject("Appearance7.Image")
        Me.ShowWizardButton.Appearance = Appearance7
        Me.ShowWizardButton.Name = "ShowWizardButton"
        '
        'ctlZones
        '
        Me.Controls.Add(Me.ShowWizardButton)
        Me.Controls.Add(Me.btnCopyAsChild)
        Me.Controls.Add(Me.btnRecogProfiles)
        Me.Controls.Add(Me.TreeGrid_Panel)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnInsert)
        Me.MinimumSize = New System.Drawing.Size(576, 346)
        Me.Name = "ctlZones"
        resources.ApplyResources(Me, "$this")
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeGrid_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ShowWizardButton As Infragistics.Win.Misc.UltraButton
End Class
