<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFieldView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Tree_Results As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblClassifiedTo As System.Windows.Forms.Label
    Friend WithEvents txtClassName As System.Windows.Forms.TextBox
    Friend WithEvents picValid As System.Windows.Forms.PictureBox
    Friend WithEvents picInvalid As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents utmFieldView As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Main_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Tree_Results_Panel As System.Windows.Forms.Panel
    Friend WithEvents picTable As System.Windows.Forms.PictureBox

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFieldView))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Main")
        Dim LabelTool2 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("LabelTool1")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool2")
        Dim LabelTool1 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("LabelTool1")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TextBoxTool1 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("TextBoxTool1")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool2")
        Dim LabelTool3 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("LabelTool2")
        Me.txtClassName = New System.Windows.Forms.TextBox
        Me.lblHeader = New Infragistics.Win.Misc.UltraLabel
        Me.lblClassifiedTo = New System.Windows.Forms.Label
        Me.picValid = New System.Windows.Forms.PictureBox
        Me.picInvalid = New System.Windows.Forms.PictureBox
        Me.Panel_Main = New System.Windows.Forms.Panel
        Me.picForce = New System.Windows.Forms.PictureBox
        Me.picTable = New System.Windows.Forms.PictureBox
        Me.Tree_Results_Panel = New System.Windows.Forms.Panel
        Me._Panel_Main_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmFieldView = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Panel_Main_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel_Main_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel_Main_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Tree_Results = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        CType(Me.picValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Main.SuspendLayout()
        CType(Me.picForce, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tree_Results_Panel.SuspendLayout()
        CType(Me.utmFieldView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tree_Results, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtClassName
        '
        Me.txtClassName.BackColor = System.Drawing.Color.White
        Me.txtClassName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtClassName, "txtClassName")
        Me.txtClassName.Name = "txtClassName"
        Me.txtClassName.ReadOnly = True
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance2, "Appearance1")
        Appearance2.ForceApplyResources = ""
        Me.lblHeader.Appearance = Appearance2
        Me.lblHeader.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Name = "lblHeader"
        '
        'lblClassifiedTo
        '
        resources.ApplyResources(Me.lblClassifiedTo, "lblClassifiedTo")
        Me.lblClassifiedTo.Name = "lblClassifiedTo"
        '
        'picValid
        '
        Me.picValid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picValid, "picValid")
        Me.picValid.Name = "picValid"
        Me.picValid.TabStop = False
        '
        'picInvalid
        '
        Me.picInvalid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picInvalid, "picInvalid")
        Me.picInvalid.Name = "picInvalid"
        Me.picInvalid.TabStop = False
        '
        'Panel_Main
        '
        resources.ApplyResources(Me.Panel_Main, "Panel_Main")
        Me.Panel_Main.Controls.Add(Me.picForce)
        Me.Panel_Main.Controls.Add(Me.picTable)
        Me.Panel_Main.Controls.Add(Me.Tree_Results_Panel)
        Me.Panel_Main.Controls.Add(Me.txtClassName)
        Me.Panel_Main.Controls.Add(Me.picValid)
        Me.Panel_Main.Controls.Add(Me.picInvalid)
        Me.Panel_Main.Controls.Add(Me.lblClassifiedTo)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Left)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Right)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Top)
        Me.Panel_Main.Controls.Add(Me._Panel_Main_Toolbars_Dock_Area_Bottom)
        Me.Panel_Main.Name = "Panel_Main"
        '
        'picForce
        '
        Me.picForce.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picForce, "picForce")
        Me.picForce.Name = "picForce"
        Me.picForce.TabStop = False
        '
        'picTable
        '
        Me.picTable.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picTable, "picTable")
        Me.picTable.Name = "picTable"
        Me.picTable.TabStop = False
        '
        'Tree_Results_Panel
        '
        resources.ApplyResources(Me.Tree_Results_Panel, "Tree_Results_Panel")
        Me.Tree_Results_Panel.Controls.Add(Me.Tree_Results)
        Me.Tree_Results_Panel.Name = "Tree_Results_Panel"
        '
        '_Panel_Main_Toolbars_Dock_Area_Left
        '
        Me._Panel_Main_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Panel_Main_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Left, "_Panel_Main_Toolbars_Dock_Area_Left")
        Me._Panel_Main_Toolbars_Dock_Area_Left.Name = "_Panel_Main_Toolbars_Dock_Area_Left"
        Me._Panel_Main_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmFieldView
        '
        'utmFieldView
        '
        Me.utmFieldView.DesignerFlags = 1
        Me.utmFieldView.DockWithinContainer = Me.Panel_Main
        Me.utmFieldView.ShowFullMenusDelay = 500
        Me.utmFieldView.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ControlContainerTool2.ControlName = "txtClassName"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {LabelTool2, ControlContainerTool2})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Etched
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        UltraToolbar1.ShowInToolbarList = False
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.utmFieldView.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        LabelTool1.SharedProps.AppearancesSmall.Appearance = Appearance3
        LabelTool1.SharedProps.Caption = resources.GetString("resource.Caption")
        LabelTool1.SharedProps.ShowInCustomizer = False
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.BackColor2 = System.Drawing.Color.White
        Appearance4.BackColorDisabled = System.Drawing.Color.White
        Appearance4.BackColorDisabled2 = System.Drawing.Color.White
        Appearance4.BorderColor = System.Drawing.Color.Black
        TextBoxTool1.EditAppearance = Appearance4
        TextBoxTool1.Locked = True
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.BackColor2 = System.Drawing.Color.White
        Appearance5.BackColorDisabled = System.Drawing.Color.White
        Appearance5.BackColorDisabled2 = System.Drawing.Color.White
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        TextBoxTool1.SharedProps.AppearancesSmall.Appearance = Appearance5
        TextBoxTool1.SharedProps.Caption = resources.GetString("resource.Caption1")
        TextBoxTool1.SharedProps.MinWidth = 500
        TextBoxTool1.SharedProps.ShowInCustomizer = False
        TextBoxTool1.SharedProps.Width = 250
        resources.ApplyResources(TextBoxTool1, "TextBoxTool1")
        TextBoxTool1.ForceApplyResources = ""
        ControlContainerTool1.ControlName = "txtClassName"
        ControlContainerTool1.SharedProps.Caption = resources.GetString("resource.Caption2")
        ControlContainerTool1.SharedProps.ShowInCustomizer = False
        LabelTool3.SharedProps.MaxWidth = 0
        LabelTool3.SharedProps.ShowInCustomizer = False
        Me.utmFieldView.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {LabelTool1, TextBoxTool1, ControlContainerTool1, LabelTool3})
        '
        '_Panel_Main_Toolbars_Dock_Area_Right
        '
        Me._Panel_Main_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Panel_Main_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Right, "_Panel_Main_Toolbars_Dock_Area_Right")
        Me._Panel_Main_Toolbars_Dock_Area_Right.Name = "_Panel_Main_Toolbars_Dock_Area_Right"
        Me._Panel_Main_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmFieldView
        '
        '_Panel_Main_Toolbars_Dock_Area_Top
        '
        Me._Panel_Main_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Panel_Main_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Top, "_Panel_Main_Toolbars_Dock_Area_Top")
        Me._Panel_Main_Toolbars_Dock_Area_Top.Name = "_Panel_Main_Toolbars_Dock_Area_Top"
        Me._Panel_Main_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmFieldView
        '
        '_Panel_Main_Toolbars_Dock_Area_Bottom
        '
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._Panel_Main_Toolbars_Dock_Area_Bottom, "_Panel_Main_Toolbars_Dock_Area_Bottom")
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.Name = "_Panel_Main_Toolbars_Dock_Area_Bottom"
        Me._Panel_Main_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmFieldView
        '
        'Tree_Results
        '
        resources.ApplyResources(Me.Tree_Results, "Tree_Results")
        Me.Tree_Results.Name = "Tree_Results"
        Me.Tree_Results.OcxState = CType(resources.GetObject("Tree_Results.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'ctlFieldView
        '
        Me.Controls.Add(Me.Panel_Main)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "ctlFieldView"
        resources.ApplyResources(Me, "$this")
        CType(Me.picValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Main.ResumeLayout(False)
        Me.Panel_Main.PerformLayout()
        CType(Me.picForce, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tree_Results_Panel.ResumeLayout(False)
        CType(Me.utmFieldView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tree_Results, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picForce As System.Windows.Forms.PictureBox
End Class
