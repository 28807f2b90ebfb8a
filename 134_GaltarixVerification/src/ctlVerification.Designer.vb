Imports System.ComponentModel
Partial Public Class ctlVerification
    Inherits System.Windows.Forms.UserControl

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlVerification))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim _Up As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Up")
        Dim _Down As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Down")
        Dim PopupMenuViewer As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuViewer")
        Dim DockViewer As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
        Dim FloatViewer As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
        Dim DockTypeViewer As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
        Dim DockViewer1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DockViewer")
        Dim DockTypeViewer1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DockTypeViewer")
        Dim Left As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Left")
        Dim Right As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Right")
        Dim Top As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Top")
        Dim Bottom As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Bottom")
        Dim Left1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Left")
        Dim Right1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Right")
        Dim Top1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Top")
        Dim Bottom1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Bottom")
        Dim STRGF6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("F6")
        Dim STRGF7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("F7")
        Dim STRGF8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("F8")
        Dim STRGF9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("F9")
        Dim STRGF10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("F10")
        Dim STRGF11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("F11")
        Dim STRGF12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("F12")
        Dim CtrlF6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGF6")
        Dim CtrlF7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGF7")
        Dim CtrlF8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGF8")
        Dim CtrlF9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGF9")
        Dim CtrlF10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGF10")
        Dim CtrlF11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGF11")
        Dim CtrlF12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGF12")
        Dim ShiftF6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SHIFTF6")
        Dim ShiftF7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SHIFTF7")
        Dim ShiftF8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SHIFTF8")
        Dim ShiftF9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SHIFTF9")
        Dim ShiftF10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SHIFTF10")
        Dim ShiftF11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SHIFTF11")
        Dim ShiftF12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SHIFTF12")
        Dim CtrlShiftF6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGSHIFTF6")
        Dim CtrlShiftF7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGSHIFTF7")
        Dim CtrlShiftF8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGSHIFTF8")
        Dim CtrlShiftF9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGSHIFTF9")
        Dim CtrlShiftF10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGSHIFTF10")
        Dim CtrlShiftF11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGSHIFTF11")
        Dim CtrlShiftF12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("STRGSHIFTF12")
        Dim PanRight As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PanRight")
        Dim PanLeft As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PanLeft")
        Dim PanDown As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PanDown")
        Dim PanUp As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PanUp")
        Dim FloatViewer1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FloatViewer")
        Dim DockableWindow2DockArea As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedRight, New System.Guid("71b230b4-fa18-450b-87e7-21043829cd7c"))
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("41032037-b12a-4e98-adfb-a42cbd348b70"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("71b230b4-fa18-450b-87e7-21043829cd7c"), -1)
        Me.PanelViewer = New System.Windows.Forms.Panel()
        Me.Viewer = New Galtarix.Memphis.Viewer.AxMpsViewer()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNoForm = New Infragistics.Win.Misc.UltraLabel()
        Me.PanelError = New System.Windows.Forms.Panel()
        Me.picReadOnly = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.picNotVerified = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.picVerified = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblError = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFieldStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.PanelFields = New Galtarix.Validation.GaltarixPanel()
        Me._ctlValidation_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ctlValidation_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlValidation_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ctlValidation_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ep1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me._ctlValidationUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me.UltraDockManager1 = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._ctlValidationUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._ctlValidationUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._ctlValidationUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._ctlValidationAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.DockableWindow2 = New Infragistics.Win.UltraWinDock.DockableWindow()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.AnnotationProvider1 = New Galtarix.Annotations.Components.AnnotationProvider(Me.components)
        Me.PanelViewer.SuspendLayout()
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.PanelError.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WindowDockingArea1.SuspendLayout()
        Me.DockableWindow2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelViewer
        '
        Me.PanelViewer.BackColor = System.Drawing.Color.White
        Me.PanelViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelViewer.Controls.Add(Me.Viewer)
        resources.ApplyResources(Me.PanelViewer, "PanelViewer")
        Me.PanelViewer.Name = "PanelViewer"
        '
        'Viewer
        '
        resources.ApplyResources(Me.Viewer, "Viewer")
        Me.Viewer.Name = "Viewer"
        Me.Viewer.OcxState = CType(resources.GetObject("Viewer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Viewer.TabStop = False
        '
        'PanelMain
        '
        Me.PanelMain.BackColor = System.Drawing.Color.White
        Me.PanelMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMain.Controls.Add(Me.UltraLabel4)
        Me.PanelMain.Controls.Add(Me.lblNoForm)
        Me.PanelMain.Controls.Add(Me.PanelError)
        Me.PanelMain.Controls.Add(Me.lblFieldStatus)
        Me.PanelMain.Controls.Add(Me.PanelFields)
        resources.ApplyResources(Me.PanelMain, "PanelMain")
        Me.PanelMain.Name = "PanelMain"
        '
        'UltraLabel4
        '
        Appearance1.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.UltraLabel4.Appearance = Appearance1
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'lblNoForm
        '
        Appearance2.ForeColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.lblNoForm.Appearance = Appearance2
        resources.ApplyResources(Me.lblNoForm, "lblNoForm")
        Me.lblNoForm.Name = "lblNoForm"
        '
        'PanelError
        '
        resources.ApplyResources(Me.PanelError, "PanelError")
        Me.PanelError.Controls.Add(Me.picReadOnly)
        Me.PanelError.Controls.Add(Me.picNotVerified)
        Me.PanelError.Controls.Add(Me.picVerified)
        Me.PanelError.Controls.Add(Me.UltraLabel3)
        Me.PanelError.Controls.Add(Me.lblError)
        Me.PanelError.Name = "PanelError"
        '
        'picReadOnly
        '
        Me.picReadOnly.BackColor = System.Drawing.Color.Transparent
        Me.picReadOnly.BorderShadowColor = System.Drawing.Color.Empty
        Me.picReadOnly.Image = CType(resources.GetObject("picReadOnly.Image"), Object)
        resources.ApplyResources(Me.picReadOnly, "picReadOnly")
        Me.picReadOnly.Name = "picReadOnly"
        '
        'picNotVerified
        '
        Me.picNotVerified.BorderShadowColor = System.Drawing.Color.Empty
        Me.picNotVerified.Image = CType(resources.GetObject("picNotVerified.Image"), Object)
        resources.ApplyResources(Me.picNotVerified, "picNotVerified")
        Me.picNotVerified.Name = "picNotVerified"
        '
        'picVerified
        '
        Me.picVerified.BorderShadowColor = System.Drawing.Color.Empty
        Me.picVerified.Image = CType(resources.GetObject("picVerified.Image"), Object)
        resources.ApplyResources(Me.picVerified, "picVerified")
        Me.picVerified.Name = "picVerified"
        '
        'UltraLabel3
        '
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance4.ForegroundAlpha = Infragistics.Win.Alpha.Opaque
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = "FontData|"
        Me.UltraLabel3.Appearance = Appearance4
        Me.UltraLabel3.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        resources.ApplyResources(Me.UltraLabel3, "UltraLabel3")
        Me.UltraLabel3.Name = "UltraLabel3"
        '
        'lblError
        '
        resources.ApplyResources(Me.lblError, "lblError")
        Appearance5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.lblError.Appearance = Appearance5
        Me.lblError.Name = "lblError"
        Me.lblError.Padding = New System.Drawing.Size(4, 4)
        '
        'lblFieldStatus
        '
        resources.ApplyResources(Me.lblFieldStatus, "lblFieldStatus")
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance9.ForegroundAlpha = Infragistics.Win.Alpha.Opaque
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.lblFieldStatus.Appearance = Appearance9
        Me.lblFieldStatus.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblFieldStatus.Name = "lblFieldStatus"
        '
        'PanelFields
        '
        resources.ApplyResources(Me.PanelFields, "PanelFields")
        Me.PanelFields.Name = "PanelFields"
        '
        '_ctlValidation_Toolbars_Dock_Area_Left
        '
        Me._ctlValidation_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidation_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidation_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlValidation_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlValidation_Toolbars_Dock_Area_Left, "_ctlValidation_Toolbars_Dock_Area_Left")
        Me._ctlValidation_Toolbars_Dock_Area_Left.Name = "_ctlValidation_Toolbars_Dock_Area_Left"
        Me._ctlValidation_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        _Up.SharedProps.Caption = resources.GetString("resource.Caption")
        _Down.SharedProps.Caption = resources.GetString("resource.Caption1")
        PopupMenuViewer.SharedProps.Caption = resources.GetString("resource.Caption2")
        resources.ApplyResources(DockViewer.SharedProps, "ButtonTool5.SharedProps")
        DockViewer.ForceApplyResources = "SharedProps"
        resources.ApplyResources(FloatViewer.SharedProps, "ButtonTool2.SharedProps")
        FloatViewer.ForceApplyResources = "SharedProps"
        resources.ApplyResources(DockTypeViewer.SharedProps, "PopupMenuTool2.SharedProps")
        DockTypeViewer.ForceApplyResources = "SharedProps"
        PopupMenuViewer.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {DockViewer, FloatViewer, DockTypeViewer})
        DockViewer1.SharedProps.Caption = resources.GetString("resource.Caption3")
        DockTypeViewer1.SharedProps.Caption = resources.GetString("resource.Caption4")
        resources.ApplyResources(Left.SharedProps, "ButtonTool7.SharedProps")
        Left.ForceApplyResources = "SharedProps"
        resources.ApplyResources(Right.SharedProps, "ButtonTool8.SharedProps")
        Right.ForceApplyResources = "SharedProps"
        resources.ApplyResources(Top.SharedProps, "ButtonTool9.SharedProps")
        Top.ForceApplyResources = "SharedProps"
        resources.ApplyResources(Bottom.SharedProps, "ButtonTool10.SharedProps")
        Bottom.ForceApplyResources = "SharedProps"
        DockTypeViewer1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Left, Right, Top, Bottom})
        Left1.SharedProps.Caption = resources.GetString("resource.Caption5")
        Right1.SharedProps.Caption = resources.GetString("resource.Caption6")
        Top1.SharedProps.Caption = resources.GetString("resource.Caption7")
        Bottom1.SharedProps.Caption = resources.GetString("resource.Caption8")
        STRGF6.SharedProps.Caption = resources.GetString("resource.Caption9")
        STRGF6.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F6
        STRGF7.SharedProps.Caption = resources.GetString("resource.Caption10")
        STRGF7.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F7
        STRGF8.SharedProps.Caption = resources.GetString("resource.Caption11")
        STRGF8.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F8
        STRGF9.SharedProps.Caption = resources.GetString("resource.Caption12")
        STRGF9.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F9
        STRGF10.SharedProps.Caption = resources.GetString("resource.Caption13")
        STRGF10.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F10
        STRGF11.SharedProps.Caption = resources.GetString("resource.Caption14")
        STRGF11.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F11
        STRGF12.SharedProps.Caption = resources.GetString("resource.Caption15")
        STRGF12.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F12
        CtrlF6.SharedProps.Caption = resources.GetString("resource.Caption16")
        CtrlF6.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF6
        CtrlF7.SharedProps.Caption = resources.GetString("resource.Caption17")
        CtrlF7.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF7
        CtrlF8.SharedProps.Caption = resources.GetString("resource.Caption18")
        CtrlF8.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF8
        CtrlF9.SharedProps.Caption = resources.GetString("resource.Caption19")
        CtrlF9.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF9
        CtrlF10.SharedProps.Caption = resources.GetString("resource.Caption20")
        CtrlF10.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF10
        CtrlF11.SharedProps.Caption = resources.GetString("resource.Caption21")
        CtrlF11.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF11
        CtrlF12.SharedProps.Caption = resources.GetString("resource.Caption22")
        CtrlF12.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF12
        ShiftF6.SharedProps.Caption = resources.GetString("resource.Caption23")
        ShiftF6.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF6
        ShiftF7.SharedProps.Caption = resources.GetString("resource.Caption24")
        ShiftF7.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF7
        ShiftF8.SharedProps.Caption = resources.GetString("resource.Caption25")
        ShiftF8.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF8
        ShiftF9.SharedProps.Caption = resources.GetString("resource.Caption26")
        ShiftF9.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF9
        ShiftF10.SharedProps.Caption = resources.GetString("resource.Caption27")
        ShiftF10.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF10
        ShiftF11.SharedProps.Caption = resources.GetString("resource.Caption28")
        ShiftF11.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF11
        ShiftF12.SharedProps.Caption = resources.GetString("resource.Caption29")
        ShiftF12.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF12
        CtrlShiftF6.SharedProps.Caption = resources.GetString("resource.Caption30")
        CtrlShiftF6.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF6
        CtrlShiftF7.SharedProps.Caption = resources.GetString("resource.Caption31")
        CtrlShiftF7.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF7
        CtrlShiftF8.SharedProps.Caption = resources.GetString("resource.Caption32")
        CtrlShiftF8.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF8
        CtrlShiftF9.SharedProps.Caption = resources.GetString("resource.Caption33")
        CtrlShiftF9.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF9
        CtrlShiftF10.SharedProps.Caption = resources.GetString("resource.Caption34")
        CtrlShiftF10.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF10
        CtrlShiftF11.SharedProps.Caption = resources.GetString("resource.Caption35")
        CtrlShiftF11.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF11
        CtrlShiftF12.SharedProps.Caption = resources.GetString("resource.Caption36")
        CtrlShiftF12.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF12
        PanRight.SharedProps.Caption = resources.GetString("resource.Caption37")
        PanRight.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF1
        PanLeft.SharedProps.Caption = resources.GetString("resource.Caption38")
        PanLeft.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF2
        PanDown.SharedProps.Caption = resources.GetString("resource.Caption39")
        PanDown.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF3
        PanUp.SharedProps.Caption = resources.GetString("resource.Caption40")
        PanUp.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF4
        resources.ApplyResources(FloatViewer1.SharedProps, "ButtonTool1.SharedProps")
        FloatViewer1.ForceApplyResources = "SharedProps"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_Up, _Down, PopupMenuViewer, DockViewer1, DockTypeViewer1, Left1, Right1, Top1, Bottom1, STRGF6, STRGF7, STRGF8, STRGF9, STRGF10, STRGF11, STRGF12, CtrlF6, CtrlF7, CtrlF8, CtrlF9, CtrlF10, CtrlF11, CtrlF12, ShiftF6, ShiftF7, ShiftF8, ShiftF9, ShiftF10, ShiftF11, ShiftF12, CtrlShiftF6, CtrlShiftF7, CtrlShiftF8, CtrlShiftF9, CtrlShiftF10, CtrlShiftF11, CtrlShiftF12, PanRight, PanLeft, PanDown, PanUp, FloatViewer1})
        '
        '_ctlValidation_Toolbars_Dock_Area_Right
        '
        Me._ctlValidation_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidation_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidation_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlValidation_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlValidation_Toolbars_Dock_Area_Right, "_ctlValidation_Toolbars_Dock_Area_Right")
        Me._ctlValidation_Toolbars_Dock_Area_Right.Name = "_ctlValidation_Toolbars_Dock_Area_Right"
        Me._ctlValidation_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ctlValidation_Toolbars_Dock_Area_Top
        '
        Me._ctlValidation_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidation_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidation_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlValidation_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlValidation_Toolbars_Dock_Area_Top, "_ctlValidation_Toolbars_Dock_Area_Top")
        Me._ctlValidation_Toolbars_Dock_Area_Top.Name = "_ctlValidation_Toolbars_Dock_Area_Top"
        Me._ctlValidation_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ctlValidation_Toolbars_Dock_Area_Bottom
        '
        Me._ctlValidation_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlValidation_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlValidation_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlValidation_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlValidation_Toolbars_Dock_Area_Bottom, "_ctlValidation_Toolbars_Dock_Area_Bottom")
        Me._ctlValidation_Toolbars_Dock_Area_Bottom.Name = "_ctlValidation_Toolbars_Dock_Area_Bottom"
        Me._ctlValidation_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ep1
        '
        Me.ep1.ContainerControl = Me
        resources.ApplyResources(Me.ep1, "ep1")
        '
        '_ctlValidationUnpinnedTabAreaLeft
        '
        resources.ApplyResources(Me._ctlValidationUnpinnedTabAreaLeft, "_ctlValidationUnpinnedTabAreaLeft")
        Me._ctlValidationUnpinnedTabAreaLeft.Name = "_ctlValidationUnpinnedTabAreaLeft"
        Me._ctlValidationUnpinnedTabAreaLeft.Owner = Me.UltraDockManager1
        '
        'UltraDockManager1
        '
        Me.UltraDockManager1.DefaultPaneSettings.AllowClose = Infragistics.Win.DefaultableBoolean.False
        Me.UltraDockManager1.DefaultPaneSettings.AllowDockAsTab = Infragistics.Win.DefaultableBoolean.False
        Me.UltraDockManager1.DefaultPaneSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.True
        Me.UltraDockManager1.DefaultPaneSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.True
        Me.UltraDockManager1.DefaultPaneSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.True
        Me.UltraDockManager1.DefaultPaneSettings.AllowDockTop = Infragistics.Win.DefaultableBoolean.True
        Me.UltraDockManager1.DefaultPaneSettings.AllowDragging = Infragistics.Win.DefaultableBoolean.False
        Me.UltraDockManager1.DefaultPaneSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.False
        Me.UltraDockManager1.DefaultPaneSettings.AllowMaximize = Infragistics.Win.DefaultableBoolean.False
        Me.UltraDockManager1.DefaultPaneSettings.AllowMinimize = Infragistics.Win.DefaultableBoolean.False
        Me.UltraDockManager1.DefaultPaneSettings.AllowPin = Infragistics.Win.DefaultableBoolean.False
        Me.UltraDockManager1.DefaultPaneSettings.ShowCaption = Infragistics.Win.DefaultableBoolean.False
        DockableWindow2DockArea.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.HorizontalSplit
        DockableControlPane1.Control = Me.PanelViewer
        DockableControlPane1.OriginalControlBounds = New System.Drawing.Rectangle(568, 0, 144, 336)
        DockableControlPane1.Size = New System.Drawing.Size(100, 100)
        resources.ApplyResources(DockableControlPane1, "DockableControlPane1")
        DockableWindow2DockArea.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane1})
        DockableWindow2DockArea.Size = New System.Drawing.Size(387, 488)
        Me.UltraDockManager1.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockableWindow2DockArea})
        Me.UltraDockManager1.HostControl = Me
        Me.UltraDockManager1.SplitterBarWidth = 3
        '
        '_ctlValidationUnpinnedTabAreaRight
        '
        resources.ApplyResources(Me._ctlValidationUnpinnedTabAreaRight, "_ctlValidationUnpinnedTabAreaRight")
        Me._ctlValidationUnpinnedTabAreaRight.Name = "_ctlValidationUnpinnedTabAreaRight"
        Me._ctlValidationUnpinnedTabAreaRight.Owner = Me.UltraDockManager1
        '
        '_ctlValidationUnpinnedTabAreaTop
        '
        resources.ApplyResources(Me._ctlValidationUnpinnedTabAreaTop, "_ctlValidationUnpinnedTabAreaTop")
        Me._ctlValidationUnpinnedTabAreaTop.Name = "_ctlValidationUnpinnedTabAreaTop"
        Me._ctlValidationUnpinnedTabAreaTop.Owner = Me.UltraDockManager1
        '
        '_ctlValidationUnpinnedTabAreaBottom
        '
        resources.ApplyResources(Me._ctlValidationUnpinnedTabAreaBottom, "_ctlValidationUnpinnedTabAreaBottom")
        Me._ctlValidationUnpinnedTabAreaBottom.Name = "_ctlValidationUnpinnedTabAreaBottom"
        Me._ctlValidationUnpinnedTabAreaBottom.Owner = Me.UltraDockManager1
        '
        '_ctlValidationAutoHideControl
        '
        resources.ApplyResources(Me._ctlValidationAutoHideControl, "_ctlValidationAutoHideControl")
        Me._ctlValidationAutoHideControl.Name = "_ctlValidationAutoHideControl"
        Me._ctlValidationAutoHideControl.Owner = Me.UltraDockManager1
        '
        'WindowDockingArea1
        '
        Me.WindowDockingArea1.Controls.Add(Me.DockableWindow2)
        resources.ApplyResources(Me.WindowDockingArea1, "WindowDockingArea1")
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.Owner = Me.UltraDockManager1
        '
        'DockableWindow2
        '
        Me.DockableWindow2.Controls.Add(Me.PanelViewer)
        resources.ApplyResources(Me.DockableWindow2, "DockableWindow2")
        Me.DockableWindow2.Name = "DockableWindow2"
        Me.DockableWindow2.Owner = Me.UltraDockManager1
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 20
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Standard
        '
        'AnnotationProvider1
        '
        Me.AnnotationProvider1.AllowMultiSelection = False
        Me.AnnotationProvider1.AnnotationBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.AnnotationProvider1.AnnotationForeColor = System.Drawing.Color.Black
        Me.AnnotationProvider1.AnnotationHeight = 200
        Me.AnnotationProvider1.AnnotationPointerSize = 20
        Me.AnnotationProvider1.AnnotationWidth = 300
        Me.AnnotationProvider1.DrawContextMenues = True
        Me.AnnotationProvider1.Enabled = True
        Me.AnnotationProvider1.Icon = CType(resources.GetObject("AnnotationProvider1.Icon"), System.Drawing.Icon)
        Me.AnnotationProvider1.Viewer = Me.Viewer
        Me.AnnotationProvider1.Visible = False
        '
        'ctlVerification
        '
        Me.Controls.Add(Me._ctlValidationAutoHideControl)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me._ctlValidationUnpinnedTabAreaTop)
        Me.Controls.Add(Me._ctlValidationUnpinnedTabAreaBottom)
        Me.Controls.Add(Me._ctlValidationUnpinnedTabAreaLeft)
        Me.Controls.Add(Me._ctlValidationUnpinnedTabAreaRight)
        Me.Controls.Add(Me._ctlValidation_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlValidation_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlValidation_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ctlValidation_Toolbars_Dock_Area_Bottom)
        Me.Name = "ctlVerification"
        resources.ApplyResources(Me, "$this")
        Me.PanelViewer.ResumeLayout(False)
        CType(Me.Viewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelError.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WindowDockingArea1.ResumeLayout(False)
        Me.DockableWindow2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
