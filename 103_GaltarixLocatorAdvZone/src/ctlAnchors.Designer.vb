Partial Class ctlAnchors
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TreeGrid As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnInsert As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSettings As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TreeGrid_Panel As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAnchors))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es sind nicht genügend gültige Anker für die Regisitrierung konfiguriert. Es müssen m" & _
                "indestens drei gültige Anker für die Regisitrierung konfiguriert sein.", Infragistics.Win.ToolTipImage.[Default], "Anker-Registrierung", Infragistics.Win.DefaultableBoolean.[Default])
        Me.TreeGrid = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnSettings = New Infragistics.Win.Misc.UltraButton()
        Me.TreeGrid_Panel = New System.Windows.Forms.Panel()
        Me.PictureBox_WarningMissingAnchors = New System.Windows.Forms.PictureBox()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TimerBlinkingWarning = New System.Windows.Forms.Timer(Me.components)
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeGrid_Panel.SuspendLayout()
        CType(Me.PictureBox_WarningMissingAnchors, System.ComponentModel.ISupportInitialize).BeginInit()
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
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnInsert.Appearance = Appearance1
        Me.btnInsert.Name = "btnInsert"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = ""
        Me.btnDelete.Appearance = Appearance2
        Me.btnDelete.Name = "btnDelete"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = ""
        Me.btnRename.Appearance = Appearance3
        Me.btnRename.Name = "btnRename"
        '
        'btnSettings
        '
        resources.ApplyResources(Me.btnSettings, "btnSettings")
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnSettings.Appearance = Appearance4
        Me.btnSettings.Name = "btnSettings"
        '
        'TreeGrid_Panel
        '
        resources.ApplyResources(Me.TreeGrid_Panel, "TreeGrid_Panel")
        Me.TreeGrid_Panel.Controls.Add(Me.TreeGrid)
        Me.TreeGrid_Panel.Name = "TreeGrid_Panel"
        '
        'PictureBox_WarningMissingAnchors
        '
        resources.ApplyResources(Me.PictureBox_WarningMissingAnchors, "PictureBox_WarningMissingAnchors")
        Me.PictureBox_WarningMissingAnchors.Name = "PictureBox_WarningMissingAnchors"
        Me.PictureBox_WarningMissingAnchors.TabStop = False
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PictureBox_WarningMissingAnchors, UltraToolTipInfo1)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 20000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        '
        'TimerBlinkingWarning
        '
        Me.TimerBlinkingWarning.Interval = 700
        '
        'ctlAnchors
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.PictureBox_WarningMissingAnchors)
        Me.Controls.Add(Me.TreeGrid_Panel)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnInsert)
        Me.Name = "ctlAnchors"
        CType(Me.TreeGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeGrid_Panel.ResumeLayout(False)
        CType(Me.PictureBox_WarningMissingAnchors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox_WarningMissingAnchors As System.Windows.Forms.PictureBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents TimerBlinkingWarning As System.Windows.Forms.Timer

End Class
