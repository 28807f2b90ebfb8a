Partial Class ctlFieldGroups
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents utmFieldGroups As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ctlFieldGroups_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlFieldGroups_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlFieldGroups_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlFieldGroups_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupField")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFieldGroups))
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LocatorProperties")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupField")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FieldProperties")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LocatorProperties")
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.utmFieldGroups = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.utmFieldGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(218, 600)
        Me.GroupPanel.TabIndex = 0
        '
        'utmFieldGroups
        '
        Me.utmFieldGroups.DesignerFlags = 1
        Me.utmFieldGroups.DockWithinContainer = Me
        Me.utmFieldGroups.ShowFullMenusDelay = 500
        Me.utmFieldGroups.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar.DockedColumn = 0
        UltraToolbar.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        UltraToolbar.DockedRow = 0
        UltraToolbar.FloatingLocation = New System.Drawing.Point(358, 182)
        UltraToolbar.FloatingSize = New System.Drawing.Size(55, 22)
        UltraToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2})
        UltraToolbar.ShowInToolbarList = False
        UltraToolbar.Text = "UltraToolbar1"
        UltraToolbar.Visible = False
        Me.utmFieldGroups.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        ButtonTool1.SharedPropsInternal.Caption = "Field Properties..."
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool2.SharedPropsInternal.Caption = "Locator Properties..."
        PopupMenuTool1.SharedPropsInternal.Caption = "Field"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        Me.utmFieldGroups.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, PopupMenuTool1})
        '
        '_ctlFieldGroups_Toolbars_Dock_Area_Left
        '
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 25)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.Name = "_ctlFieldGroups_Toolbars_Dock_Area_Left"
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 575)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFieldGroups
        '
        '_ctlFieldGroups_Toolbars_Dock_Area_Right
        '
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(218, 25)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.Name = "_ctlFieldGroups_Toolbars_Dock_Area_Right"
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 575)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFieldGroups
        '
        '_ctlFieldGroups_Toolbars_Dock_Area_Top
        '
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.Name = "_ctlFieldGroups_Toolbars_Dock_Area_Top"
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(218, 25)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmFieldGroups
        '
        '_ctlFieldGroups_Toolbars_Dock_Area_Bottom
        '
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 600)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.Name = "_ctlFieldGroups_Toolbars_Dock_Area_Bottom"
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(218, 0)
        Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFieldGroups
        '
        'ctlFieldGroups
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.GroupPanel)
        Me.Controls.Add(Me._ctlFieldGroups_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlFieldGroups_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlFieldGroups_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._ctlFieldGroups_Toolbars_Dock_Area_Top)
        Me.Name = "ctlFieldGroups"
        Me.Size = New System.Drawing.Size(218, 488)
        CType(Me.utmFieldGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
