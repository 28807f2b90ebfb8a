<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidation))
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous Page")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Help")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Test")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ButtonTool1")
        Me.CtlValidation1 = New Galtarix.Validation.ctlValidation
        Me.CtlValidation1_Panel = New System.Windows.Forms.Panel
        Me.UltraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmValidation_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidation_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidation_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmValidation_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.CtlValidation1_Panel.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CtlValidation1
        '
        resources.ApplyResources(Me.CtlValidation1, "CtlValidation1")
        Me.CtlValidation1.InsertMode = True
        Me.CtlValidation1.Modified = False
        Me.CtlValidation1.Name = "CtlValidation1"
        Me.CtlValidation1.ShowClassCombo = True
        Me.CtlValidation1.ShowColorImage = True
        Me.CtlValidation1.ShowWordPointer = True
        Me.CtlValidation1.TextColorInvalid = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.CtlValidation1.TextColorValid = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.CtlValidation1.ViewerHighlightColorInvalid = CType(8290044, UInteger)
        Me.CtlValidation1.ViewerHighlightColorValid = CType(11131800, UInteger)
        Me.CtlValidation1.ViewerZoomStep = 20.0R
        Me.CtlValidation1.ViewerZoomValue = 100.0R
        Me.CtlValidation1.AutomaticFocus = True
        '
        'CtlValidation1_Panel
        '
        Me.CtlValidation1_Panel.Controls.Add(Me.UltraStatusBar1)
        Me.CtlValidation1_Panel.Controls.Add(Me.CtlValidation1)
        resources.ApplyResources(Me.CtlValidation1_Panel, "CtlValidation1_Panel")
        Me.CtlValidation1_Panel.Name = "CtlValidation1_Panel"
        '
        'UltraStatusBar1
        '
        resources.ApplyResources(Me.UltraStatusBar1, "UltraStatusBar1")
        Me.UltraStatusBar1.Name = "UltraStatusBar1"
        UltraStatusPanel1.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.OnText
        UltraStatusPanel1.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
        UltraStatusPanel1.KeyStateInfo.OffText = resources.GetString("resource.OffText")
        UltraStatusPanel1.KeyStateInfo.OnText = resources.GetString("resource.OnText")
        UltraStatusPanel1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        Me.UltraStatusBar1.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1})
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Single
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        ButtonTool5.SharedProps.Caption = resources.GetString("resource.Caption")
        ButtonTool5.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance4.Image = resources.GetObject("Appearance1.Image")
        ButtonTool6.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool6.SharedProps.Caption = resources.GetString("resource.Caption1")
        Appearance5.Image = resources.GetObject("Appearance2.Image")
        ButtonTool7.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool7.SharedProps.Caption = resources.GetString("resource.Caption2")
        Appearance6.Image = resources.GetObject("Appearance3.Image")
        ButtonTool8.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool8.SharedProps.Caption = resources.GetString("resource.Caption3")
        ButtonTool9.SharedProps.Caption = resources.GetString("resource.Caption4")
        ButtonTool10.SharedProps.Caption = resources.GetString("resource.Caption5")
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10})
        '
        '_frmValidation_Toolbars_Dock_Area_Left
        '
        Me._frmValidation_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmValidation_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Left, "_frmValidation_Toolbars_Dock_Area_Left")
        Me._frmValidation_Toolbars_Dock_Area_Left.Name = "_frmValidation_Toolbars_Dock_Area_Left"
        Me._frmValidation_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmValidation_Toolbars_Dock_Area_Right
        '
        Me._frmValidation_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmValidation_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Right, "_frmValidation_Toolbars_Dock_Area_Right")
        Me._frmValidation_Toolbars_Dock_Area_Right.Name = "_frmValidation_Toolbars_Dock_Area_Right"
        Me._frmValidation_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmValidation_Toolbars_Dock_Area_Top
        '
        Me._frmValidation_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmValidation_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Top, "_frmValidation_Toolbars_Dock_Area_Top")
        Me._frmValidation_Toolbars_Dock_Area_Top.Name = "_frmValidation_Toolbars_Dock_Area_Top"
        Me._frmValidation_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmValidation_Toolbars_Dock_Area_Bottom
        '
        Me._frmValidation_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmValidation_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmValidation_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmValidation_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmValidation_Toolbars_Dock_Area_Bottom, "_frmValidation_Toolbars_Dock_Area_Bottom")
        Me._frmValidation_Toolbars_Dock_Area_Bottom.Name = "_frmValidation_Toolbars_Dock_Area_Bottom"
        Me._frmValidation_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'frmValidation
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.CtlValidation1_Panel)
        Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmValidation_Toolbars_Dock_Area_Bottom)
        Me.KeyPreview = True
        Me.Name = "frmValidation"
        Me.ShowInTaskbar = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.CtlValidation1_Panel.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlValidation1 As ctlValidation
    Friend WithEvents CtlValidation1_Panel As System.Windows.Forms.Panel
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmValidation_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidation_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidation_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmValidation_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraStatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar

End Class
