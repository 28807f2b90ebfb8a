<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestLocatorButton
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestLocatorButton))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopUpTest")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TestLocal")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TestDependent")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TestAll")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TestLocal")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TestDependent")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TestAll")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me._testDropDownButton = New Infragistics.Win.Misc.UltraDropDownButton
        Me._modesImageList = New System.Windows.Forms.ImageList(Me.components)
        Me._TestButton_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._toolBarsManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TestButton_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TestButton_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TestButton_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tooltipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me._testButton = New Infragistics.Win.Misc.UltraButton
        CType(Me._toolBarsManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Appearance1
        '
        Appearance1.BorderColor = System.Drawing.Color.Black
        Appearance1.BorderColor2 = System.Drawing.Color.Black
        Appearance1.BorderColor3DBase = System.Drawing.Color.Black
        Appearance1.Image = "Test.ico"
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me._testDropDownButton.Appearance = Appearance1
        resources.ApplyResources(Me._testDropDownButton, "_testDropDownButton")
        Me._testDropDownButton.ImageList = Me._modesImageList
        Me._testDropDownButton.Name = "_testDropDownButton"
        '
        '_modesImageList
        '
        Me._modesImageList.ImageStream = CType(resources.GetObject("_modesImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me._modesImageList.TransparentColor = System.Drawing.Color.Transparent
        Me._modesImageList.Images.SetKeyName(0, "TestLocal.ico")
        Me._modesImageList.Images.SetKeyName(1, "Test.ico")
        Me._modesImageList.Images.SetKeyName(2, "TestAll.ico")
        '
        '_TestButton_Toolbars_Dock_Area_Left
        '
        Me._TestButton_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TestButton_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._TestButton_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TestButton_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._TestButton_Toolbars_Dock_Area_Left, "_TestButton_Toolbars_Dock_Area_Left")
        Me._TestButton_Toolbars_Dock_Area_Left.Name = "_TestButton_Toolbars_Dock_Area_Left"
        Me._TestButton_Toolbars_Dock_Area_Left.ToolbarsManager = Me._toolBarsManager
        '
        '_toolBarsManager
        '
        Me._toolBarsManager.DesignerFlags = 1
        Me._toolBarsManager.DockWithinContainer = Me
        Me._toolBarsManager.ImageListSmall = Me._modesImageList
        Me._toolBarsManager.ShowFullMenusDelay = 500
        '
        'PopupMenuTool1
        '
        resources.ApplyResources(PopupMenuTool1.SharedPropsInternal, "PopupMenuTool1.SharedPropsInternal")
        '
        'ButtonTool4
        '
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        '
        'ButtonTool5
        '
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        '
        'ButtonTool6
        '
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6})
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps|SharedPropsInternal"
        '
        'ButtonTool1
        '
        resources.ApplyResources(ButtonTool1.SharedPropsInternal, "ButtonTool1.SharedPropsInternal")
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps|SharedPropsInternal"
        '
        'ButtonTool2
        '
        resources.ApplyResources(ButtonTool2.SharedPropsInternal, "ButtonTool2.SharedPropsInternal")
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps|SharedPropsInternal"
        '
        'ButtonTool3
        '
        resources.ApplyResources(ButtonTool3.SharedPropsInternal, "ButtonTool3.SharedPropsInternal")
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps|SharedPropsInternal"
        Me._toolBarsManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, ButtonTool1, ButtonTool2, ButtonTool3})
        '
        '_TestButton_Toolbars_Dock_Area_Right
        '
        Me._TestButton_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TestButton_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._TestButton_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TestButton_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._TestButton_Toolbars_Dock_Area_Right, "_TestButton_Toolbars_Dock_Area_Right")
        Me._TestButton_Toolbars_Dock_Area_Right.Name = "_TestButton_Toolbars_Dock_Area_Right"
        Me._TestButton_Toolbars_Dock_Area_Right.ToolbarsManager = Me._toolBarsManager
        '
        '_TestButton_Toolbars_Dock_Area_Top
        '
        Me._TestButton_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TestButton_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._TestButton_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TestButton_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._TestButton_Toolbars_Dock_Area_Top, "_TestButton_Toolbars_Dock_Area_Top")
        Me._TestButton_Toolbars_Dock_Area_Top.Name = "_TestButton_Toolbars_Dock_Area_Top"
        Me._TestButton_Toolbars_Dock_Area_Top.ToolbarsManager = Me._toolBarsManager
        '
        '_TestButton_Toolbars_Dock_Area_Bottom
        '
        Me._TestButton_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TestButton_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._TestButton_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TestButton_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._TestButton_Toolbars_Dock_Area_Bottom, "_TestButton_Toolbars_Dock_Area_Bottom")
        Me._TestButton_Toolbars_Dock_Area_Bottom.Name = "_TestButton_Toolbars_Dock_Area_Bottom"
        Me._TestButton_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me._toolBarsManager
        '
        '_tooltipManager
        '
        Me._tooltipManager.ContainingControl = Me
        '
        'Appearance8
        '
        Appearance8.Image = resources.GetObject("Appearance8.Image")
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = "FontData|"
        Me._testButton.Appearance = Appearance8
        resources.ApplyResources(Me._testButton, "_testButton")
        Me._testButton.Name = "_testButton"
        '
        'TestLocatorButton
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me._testDropDownButton)
        Me.Controls.Add(Me._testButton)
        Me.Controls.Add(Me._TestButton_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TestButton_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TestButton_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TestButton_Toolbars_Dock_Area_Top)
        resources.ApplyResources(Me, "$this")
        Me.Name = "TestLocatorButton"
        CType(Me._toolBarsManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _testDropDownButton As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents _toolBarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TestButton_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TestButton_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TestButton_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TestButton_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _modesImageList As System.Windows.Forms.ImageList
    Friend WithEvents _tooltipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents _testButton As Infragistics.Win.Misc.UltraButton

End Class
