Partial Public Class frmCorrection
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCorrection))
        Dim OptionSet2 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("CorrectionMode")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("View")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFullImage", "")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Batch")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Field")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert OCR Value")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force Current Field")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Switch toFullKey")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
        Dim ButtonTool259 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert OCR Value")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim ButtonTool88 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
        Dim ButtonTool262 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force Current Field")
        Dim ButtonTool265 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Switch toFullKey")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFullImage", "")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim PopupMenuTool16 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim ButtonTool83 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool84 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool85 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool86 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetShortcuts")
        Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
        Dim Appearance21 As New Infragistics.Win.Appearance()
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
        Dim ButtonTool233 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
        Dim ButtonTool234 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
        Dim ButtonTool235 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
        Dim ButtonTool236 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
        Dim ButtonTool82 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool87 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool90 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert OCR Value")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool261 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force Current Field")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool264 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Switch toFullKey")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFullImage", "")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetShortcuts")
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel7 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel8 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Me._frmCorrection_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmCor = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmCorrection_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmCorrection_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmCorrection_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPolling = New System.Windows.Forms.Timer(Me.components)
        Me.TimerToOpenNextBatch = New System.Windows.Forms.Timer
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CtlCorrection1 = New Galtarix.Correction.ctlCorrection()
        Me.stbCorrection = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        CType(Me.utmCor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_frmCorrection_Toolbars_Dock_Area_Left
        '
        Me._frmCorrection_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCorrection_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmCorrection_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmCorrection_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmCorrection_Toolbars_Dock_Area_Left, "_frmCorrection_Toolbars_Dock_Area_Left")
        Me._frmCorrection_Toolbars_Dock_Area_Left.Name = "_frmCorrection_Toolbars_Dock_Area_Left"
        Me._frmCorrection_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmCor
        '
        'utmCor
        '
        Me.utmCor.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[False]
        Me.utmCor.DesignerFlags = 1
        Me.utmCor.DockWithinContainer = Me
        Me.utmCor.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.utmCor.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.Slide
        OptionSet2.AllowAllUp = False
        Me.utmCor.OptionSets.Add(OptionSet2)
        Me.utmCor.ShowFullMenusDelay = 500
        Me.utmCor.ShowMenuShadows = Infragistics.Win.DefaultableBoolean.[True]
        Me.utmCor.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(95, 125)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(209, 40)
        UltraToolbar1.IsMainMenuBar = True
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
        PopupMenuTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool3.SharedProps, "PopupMenuTool3.SharedProps")
        PopupMenuTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool7.SharedProps, "PopupMenuTool7.SharedProps")
        PopupMenuTool7.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool8.SharedProps, "PopupMenuTool8.SharedProps")
        PopupMenuTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool9.SharedProps, "PopupMenuTool9.SharedProps")
        PopupMenuTool9.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool7, PopupMenuTool8, PopupMenuTool9})
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar2.DockedColumn = 1
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(48, 163)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(166, 24)
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool1, ButtonTool5, ButtonTool6, ButtonTool7})
        UltraToolbar3.DockedColumn = 0
        UltraToolbar3.DockedRow = 1
        UltraToolbar3.FloatingLocation = New System.Drawing.Point(82, 189)
        UltraToolbar3.FloatingSize = New System.Drawing.Size(102, 48)
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10})
        UltraToolbar4.DockedColumn = 2
        UltraToolbar4.DockedRow = 1
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool14.SharedProps")
        ButtonTool14.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        ButtonTool15.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool15.SharedProps")
        ButtonTool15.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool19.SharedProps, "ButtonTool19.SharedProps")
        ButtonTool19.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool16.SharedProps")
        ButtonTool16.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        ButtonTool20.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool20.SharedProps")
        ButtonTool20.ForceApplyResources = "SharedProps"
        ButtonTool21.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool21.SharedProps, "ButtonTool21.SharedProps")
        ButtonTool21.ForceApplyResources = "SharedProps"
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool14, ButtonTool1, ButtonTool15, ButtonTool19, ButtonTool17, ButtonTool16, ButtonTool18, ButtonTool20, ButtonTool21})
        Me.utmCor.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2, UltraToolbar3, UltraToolbar4})
        PopupMenuTool10.SharedProps.Caption = resources.GetString("resource.Caption")
        PopupMenuTool10.SharedProps.Category = resources.GetString("resource.Category")
        ButtonTool24.InstanceProps.IsFirstInGroup = True
        ButtonTool33.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool33.SharedProps, "ButtonTool33.SharedProps")
        ButtonTool33.ForceApplyResources = "SharedProps"
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool33})
        ButtonTool3.SharedProps.Caption = resources.GetString("resource.Caption1")
        ButtonTool3.SharedProps.Category = resources.GetString("resource.Category1")
        ButtonTool3.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool3.SharedProps.Shortcut = System.Windows.Forms.Shortcut.AltF4
        PopupMenuTool11.SharedProps.Caption = resources.GetString("resource.Caption2")
        PopupMenuTool11.SharedProps.Category = resources.GetString("resource.Category2")
        resources.ApplyResources(ButtonTool35.SharedProps, "ButtonTool35.SharedProps")
        ButtonTool35.ForceApplyResources = "SharedProps"
        ButtonTool36.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool36.SharedProps, "ButtonTool36.SharedProps")
        ButtonTool36.ForceApplyResources = "SharedProps"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool35, ButtonTool36})
        ButtonTool12.SharedProps.Caption = resources.GetString("resource.Caption3")
        ButtonTool12.SharedProps.Category = resources.GetString("resource.Category3")
        ButtonTool12.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        ButtonTool25.SharedProps.AppearancesSmall.Appearance = Appearance2
        ButtonTool25.SharedProps.Caption = resources.GetString("resource.Caption4")
        ButtonTool25.SharedProps.Category = resources.GetString("resource.Category4")
        ButtonTool25.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        PopupMenuTool12.SharedProps.Caption = resources.GetString("resource.Caption5")
        PopupMenuTool12.SharedProps.Category = resources.GetString("resource.Category5")
        resources.ApplyResources(ButtonTool57.SharedProps, "ButtonTool57.SharedProps")
        ButtonTool57.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool259.SharedProps, "ButtonTool259.SharedProps")
        ButtonTool259.ForceApplyResources = "SharedProps"
        ButtonTool32.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool32.SharedProps, "ButtonTool32.SharedProps")
        ButtonTool32.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool58.SharedProps, "ButtonTool58.SharedProps")
        ButtonTool58.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool59.SharedProps, "ButtonTool59.SharedProps")
        ButtonTool59.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool88.SharedProps, "ButtonTool88.SharedProps")
        ButtonTool88.ForceApplyResources = "SharedProps"
        ButtonTool61.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool61.SharedProps, "ButtonTool61.SharedProps")
        ButtonTool61.ForceApplyResources = "SharedProps"
        ButtonTool262.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool262.SharedProps, "ButtonTool262.SharedProps")
        ButtonTool262.ForceApplyResources = "SharedProps"
        ButtonTool265.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool265.SharedProps, "ButtonTool265.SharedProps")
        ButtonTool265.ForceApplyResources = "SharedProps"
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool57, ButtonTool259, ButtonTool32, ButtonTool58, ButtonTool59, ButtonTool88, ButtonTool26, ButtonTool61, ButtonTool262, ButtonTool265})
        PopupMenuTool4.SharedProps.Caption = resources.GetString("resource.Caption6")
        PopupMenuTool4.SharedProps.Category = resources.GetString("resource.Category6")
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool3.ForceApplyResources = "SharedProps"
        ButtonTool27.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool16.SharedProps, "PopupMenuTool16.SharedProps")
        PopupMenuTool16.ForceApplyResources = "SharedProps"
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool3, ButtonTool27, ButtonTool28, ButtonTool29, PopupMenuTool16, ButtonTool2})
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        ButtonTool30.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool30.SharedProps.Caption = resources.GetString("resource.Caption7")
        ButtonTool30.SharedProps.Category = resources.GetString("resource.Category7")
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        ButtonTool31.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool31.SharedProps.Caption = resources.GetString("resource.Caption8")
        ButtonTool31.SharedProps.Category = resources.GetString("resource.Category8")
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        ButtonTool34.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool34.SharedProps.Caption = resources.GetString("resource.Caption9")
        ButtonTool34.SharedProps.Category = resources.GetString("resource.Category9")
        ButtonTool34.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        ButtonTool34.SharedProps.Visible = False
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        ButtonTool37.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool37.SharedProps.Caption = resources.GetString("resource.Caption10")
        ButtonTool37.SharedProps.Category = resources.GetString("resource.Category10")
        ButtonTool37.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftI
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        ButtonTool38.SharedProps.AppearancesSmall.Appearance = Appearance16
        ButtonTool38.SharedProps.Caption = resources.GetString("resource.Caption11")
        ButtonTool38.SharedProps.Category = resources.GetString("resource.Category11")
        ButtonTool38.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftO
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        resources.ApplyResources(Appearance17.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance17, "Appearance17")
        Appearance17.ForceApplyResources = "FontData|"
        ButtonTool39.SharedProps.AppearancesSmall.Appearance = Appearance17
        ButtonTool39.SharedProps.Caption = resources.GetString("resource.Caption12")
        ButtonTool39.SharedProps.Category = resources.GetString("resource.Category12")
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        ButtonTool40.SharedProps.AppearancesSmall.Appearance = Appearance18
        ButtonTool40.SharedProps.Caption = resources.GetString("resource.Caption13")
        ButtonTool40.SharedProps.Category = resources.GetString("resource.Category13")
        ButtonTool40.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        resources.ApplyResources(Appearance19.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance19, "Appearance19")
        Appearance19.ForceApplyResources = "FontData|"
        ButtonTool41.SharedProps.AppearancesSmall.Appearance = Appearance19
        ButtonTool41.SharedProps.Caption = resources.GetString("resource.Caption14")
        ButtonTool41.SharedProps.Category = resources.GetString("resource.Category14")
        ButtonTool41.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        resources.ApplyResources(Appearance20.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance20, "Appearance20")
        Appearance20.ForceApplyResources = "FontData|"
        ButtonTool42.SharedProps.AppearancesSmall.Appearance = Appearance20
        ButtonTool42.SharedProps.Caption = resources.GetString("resource.Caption15")
        ButtonTool42.SharedProps.Category = resources.GetString("resource.Category15")
        ButtonTool42.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        PopupMenuTool5.SharedProps.Caption = resources.GetString("resource.Caption16")
        PopupMenuTool5.SharedProps.Category = resources.GetString("resource.Category16")
        ButtonTool83.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool83.SharedProps, "ButtonTool83.SharedProps")
        ButtonTool83.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool84.SharedProps, "ButtonTool84.SharedProps")
        ButtonTool84.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool85.SharedProps, "ButtonTool85.SharedProps")
        ButtonTool85.ForceApplyResources = "SharedProps"
        ButtonTool86.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool86.SharedProps, "ButtonTool86.SharedProps")
        ButtonTool86.ForceApplyResources = "SharedProps"
        PopupMenuTool5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool83, ButtonTool84, ButtonTool85, ButtonTool86})
        PopupMenuTool13.SharedProps.Caption = resources.GetString("resource.Caption17")
        PopupMenuTool13.SharedProps.Category = resources.GetString("resource.Category17")
        ButtonTool99.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool99.SharedProps, "ButtonTool99.SharedProps")
        ButtonTool99.ForceApplyResources = "SharedProps"
        ButtonTool13.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool13.ForceApplyResources = "SharedProps"
        ButtonTool100.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool100.SharedProps, "ButtonTool100.SharedProps")
        ButtonTool100.ForceApplyResources = "SharedProps"
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool99, ButtonTool13, ButtonTool100})
        ButtonTool43.SharedProps.Caption = resources.GetString("resource.Caption18")
        ButtonTool43.SharedProps.Category = resources.GetString("resource.Category18")
        ButtonTool43.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        resources.ApplyResources(Appearance23.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance23, "Appearance23")
        Appearance23.ForceApplyResources = "FontData|"
        ButtonTool44.SharedProps.AppearancesSmall.Appearance = Appearance23
        ButtonTool44.SharedProps.Caption = resources.GetString("resource.Caption19")
        ButtonTool44.SharedProps.Category = resources.GetString("resource.Category19")
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        resources.ApplyResources(Appearance26.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance26, "Appearance26")
        Appearance26.ForceApplyResources = "FontData|"
        ButtonTool45.SharedProps.AppearancesSmall.Appearance = Appearance26
        ButtonTool45.SharedProps.Caption = resources.GetString("resource.Caption20")
        ButtonTool45.SharedProps.Category = resources.GetString("resource.Category20")
        ButtonTool45.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Appearance21.Image = My.Resources.Resources.Dupe
        resources.ApplyResources(Appearance21.FontData, "Appearance21.FontData")
        resources.ApplyResources(Appearance21, "Appearance21")
        Appearance21.ForceApplyResources = "FontData|"
        ButtonTool46.SharedProps.AppearancesSmall.Appearance = Appearance21
        ButtonTool46.SharedProps.Caption = resources.GetString("resource.Caption21")
        ButtonTool46.SharedProps.Category = resources.GetString("resource.Category21")
        ButtonTool46.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool46.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F4
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        resources.ApplyResources(Appearance33.FontData, "Appearance33.FontData")
        resources.ApplyResources(Appearance33, "Appearance33")
        Appearance33.ForceApplyResources = "FontData|"
        ButtonTool47.SharedProps.AppearancesSmall.Appearance = Appearance33
        ButtonTool47.SharedProps.Caption = resources.GetString("resource.Caption22")
        ButtonTool47.SharedProps.Category = resources.GetString("resource.Category22")
        ButtonTool47.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        ButtonTool48.SharedProps.Caption = resources.GetString("resource.Caption23")
        ButtonTool48.SharedProps.Category = resources.GetString("resource.Category23")
        ButtonTool48.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance34.Image = My.Resources.Resources.Cut_16
        resources.ApplyResources(Appearance34.FontData, "Appearance34.FontData")
        resources.ApplyResources(Appearance34, "Appearance34")
        Appearance34.ForceApplyResources = "FontData|"
        ButtonTool49.SharedProps.AppearancesSmall.Appearance = Appearance34
        ButtonTool49.SharedProps.Caption = resources.GetString("resource.Caption24")
        ButtonTool49.SharedProps.Category = resources.GetString("resource.Category24")
        ButtonTool49.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool49.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Appearance35.Image = My.Resources.Resources.Copy_16
        resources.ApplyResources(Appearance35.FontData, "Appearance35.FontData")
        resources.ApplyResources(Appearance35, "Appearance35")
        Appearance35.ForceApplyResources = "FontData|"
        ButtonTool50.SharedProps.AppearancesSmall.Appearance = Appearance35
        ButtonTool50.SharedProps.Caption = resources.GetString("resource.Caption25")
        ButtonTool50.SharedProps.Category = resources.GetString("resource.Category25")
        ButtonTool50.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool50.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Appearance36.Image = My.Resources.Resources.Paste_16
        resources.ApplyResources(Appearance36.FontData, "Appearance36.FontData")
        resources.ApplyResources(Appearance36, "Appearance36")
        Appearance36.ForceApplyResources = "FontData|"
        ButtonTool51.SharedProps.AppearancesSmall.Appearance = Appearance36
        ButtonTool51.SharedProps.Caption = resources.GetString("resource.Caption26")
        ButtonTool51.SharedProps.Category = resources.GetString("resource.Category26")
        ButtonTool51.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool51.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        PopupMenuTool6.SharedProps.Caption = resources.GetString("resource.Caption27")
        PopupMenuTool6.SharedProps.Category = resources.GetString("resource.Category27")
        PopupMenuTool6.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        resources.ApplyResources(ButtonTool233.SharedProps, "ButtonTool233.SharedProps")
        ButtonTool233.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool234.SharedProps, "ButtonTool234.SharedProps")
        ButtonTool234.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool235.SharedProps, "ButtonTool235.SharedProps")
        ButtonTool235.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool236.SharedProps, "ButtonTool236.SharedProps")
        ButtonTool236.ForceApplyResources = "SharedProps"
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool233, ButtonTool234, ButtonTool235, ButtonTool236})
        ButtonTool52.SharedProps.Caption = resources.GetString("resource.Caption28")
        ButtonTool52.SharedProps.Category = resources.GetString("resource.Category28")
        ButtonTool52.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool53.SharedProps.Caption = resources.GetString("resource.Caption29")
        ButtonTool53.SharedProps.Category = resources.GetString("resource.Category29")
        ButtonTool53.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool54.SharedProps.Caption = resources.GetString("resource.Caption30")
        ButtonTool54.SharedProps.Category = resources.GetString("resource.Category30")
        ButtonTool54.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool55.SharedProps.Caption = resources.GetString("resource.Caption31")
        ButtonTool55.SharedProps.Category = resources.GetString("resource.Category31")
        ButtonTool55.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance22.Image = My.Resources.Resources.FirstField
        resources.ApplyResources(Appearance22.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance22, "Appearance22")
        Appearance22.ForceApplyResources = "FontData|"
        ButtonTool82.SharedProps.AppearancesSmall.Appearance = Appearance22
        resources.ApplyResources(ButtonTool82.SharedProps, "ButtonTool82.SharedProps")
        ButtonTool82.ForceApplyResources = "SharedProps"
        Appearance27.Image = My.Resources.Resources.LastField
        resources.ApplyResources(Appearance27.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance27, "Appearance27")
        Appearance27.ForceApplyResources = "FontData|"
        ButtonTool87.SharedProps.AppearancesSmall.Appearance = Appearance27
        resources.ApplyResources(ButtonTool87.SharedProps, "ButtonTool87.SharedProps")
        ButtonTool87.ForceApplyResources = "SharedProps"
        Appearance28.Image = My.Resources.Resources.OCRResult
        resources.ApplyResources(Appearance28.FontData, "Appearance28.FontData")
        resources.ApplyResources(Appearance28, "Appearance28")
        Appearance28.ForceApplyResources = "FontData|"
        ButtonTool90.SharedProps.AppearancesSmall.Appearance = Appearance28
        resources.ApplyResources(ButtonTool90.SharedProps, "ButtonTool90.SharedProps")
        ButtonTool90.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F8
        ButtonTool90.ForceApplyResources = "SharedProps"
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        resources.ApplyResources(Appearance30.FontData, "Appearance30.FontData")
        resources.ApplyResources(Appearance30, "Appearance30")
        Appearance30.ForceApplyResources = "FontData|"
        ButtonTool261.SharedProps.AppearancesSmall.Appearance = Appearance30
        resources.ApplyResources(ButtonTool261.SharedProps, "ButtonTool261.SharedProps")
        ButtonTool261.ForceApplyResources = "SharedProps"
        Appearance29.Image = My.Resources.Resources.BlankField
        resources.ApplyResources(Appearance29.FontData, "Appearance29.FontData")
        resources.ApplyResources(Appearance29, "Appearance29")
        Appearance29.ForceApplyResources = "FontData|"
        ButtonTool264.SharedProps.AppearancesSmall.Appearance = Appearance29
        resources.ApplyResources(ButtonTool264.SharedProps, "ButtonTool264.SharedProps")
        ButtonTool264.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F12
        ButtonTool264.ForceApplyResources = "SharedProps"
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        resources.ApplyResources(Appearance24.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance24, "Appearance24")
        Appearance24.ForceApplyResources = "FontData|"
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance24
        resources.ApplyResources(StateButtonTool4.SharedProps, "StateButtonTool4.SharedProps")
        StateButtonTool4.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        StateButtonTool4.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F9
        StateButtonTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.SharedProps.Enabled = False
        ButtonTool11.SharedProps.Visible = False
        ButtonTool11.ForceApplyResources = "SharedProps"
        Me.utmCor.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool10, ButtonTool3, PopupMenuTool11, ButtonTool12, ButtonTool25, PopupMenuTool12, PopupMenuTool4, ButtonTool30, ButtonTool31, ButtonTool34, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool41, ButtonTool42, PopupMenuTool5, PopupMenuTool13, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, PopupMenuTool6, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool82, ButtonTool87, ButtonTool90, ButtonTool261, ButtonTool264, StateButtonTool4, ButtonTool11})
        '
        '_frmCorrection_Toolbars_Dock_Area_Right
        '
        Me._frmCorrection_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCorrection_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmCorrection_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmCorrection_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmCorrection_Toolbars_Dock_Area_Right, "_frmCorrection_Toolbars_Dock_Area_Right")
        Me._frmCorrection_Toolbars_Dock_Area_Right.Name = "_frmCorrection_Toolbars_Dock_Area_Right"
        Me._frmCorrection_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmCor
        '
        '_frmCorrection_Toolbars_Dock_Area_Top
        '
        Me._frmCorrection_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCorrection_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmCorrection_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmCorrection_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmCorrection_Toolbars_Dock_Area_Top, "_frmCorrection_Toolbars_Dock_Area_Top")
        Me._frmCorrection_Toolbars_Dock_Area_Top.Name = "_frmCorrection_Toolbars_Dock_Area_Top"
        Me._frmCorrection_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmCor
        '
        '_frmCorrection_Toolbars_Dock_Area_Bottom
        '
        Me._frmCorrection_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCorrection_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmCorrection_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmCorrection_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmCorrection_Toolbars_Dock_Area_Bottom, "_frmCorrection_Toolbars_Dock_Area_Bottom")
        Me._frmCorrection_Toolbars_Dock_Area_Bottom.Name = "_frmCorrection_Toolbars_Dock_Area_Bottom"
        Me._frmCorrection_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmCor
        '
        'DockableWindow1
        '
        resources.ApplyResources(Me.DockableWindow1, "DockableWindow1")
        Me.DockableWindow1.Name = "DockableWindow1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.CtlCorrection1, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'CtlCorrection1
        '
        Me.CtlCorrection1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.CtlCorrection1, "CtlCorrection1")
        Me.CtlCorrection1.CorrectionBatch = Nothing
        Me.CtlCorrection1.CorrectionProject = Nothing
        Me.CtlCorrection1.CurrentFieldText = ""
        Me.CtlCorrection1.MinimumSize = New System.Drawing.Size(360, 660)
        Me.CtlCorrection1.Name = "CtlCorrection1"
        '
        'stbCorrection
        '
        resources.ApplyResources(Me.stbCorrection, "stbCorrection")
        Me.stbCorrection.Name = "stbCorrection"
        UltraStatusPanel1.Key = "PBar"
        UltraStatusPanel1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        UltraStatusPanel1.Visible = False
        UltraStatusPanel1.Width = 130
        UltraStatusPanel2.Key = "Info"
        UltraStatusPanel2.MinWidth = 300
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Width = 300
        UltraStatusPanel3.Key = "Keyboard"
        UltraStatusPanel3.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.NoStateChange
        UltraStatusPanel3.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
        UltraStatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Key
        UltraStatusPanel3.Width = 35
        UltraStatusPanel4.Key = "KeyboardNumLock"
        UltraStatusPanel4.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.NoStateChange
        UltraStatusPanel4.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Key
        UltraStatusPanel4.Width = 35
        UltraStatusPanel5.Key = "KeyboardCaps"
        UltraStatusPanel5.KeyStateInfo.DisplayStyle = Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle.NoStateChange
        UltraStatusPanel5.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.CapsLock
        UltraStatusPanel5.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Key
        UltraStatusPanel5.Width = 40
        UltraStatusPanel6.Key = "Folder"
        UltraStatusPanel6.Width = 300
        UltraStatusPanel7.Key = "Field"
        UltraStatusPanel7.Width = 150
        UltraStatusPanel8.Key = "Invalid"
        UltraStatusPanel8.Width = 120
        Me.stbCorrection.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3, UltraStatusPanel4, UltraStatusPanel5, UltraStatusPanel6, UltraStatusPanel7, UltraStatusPanel8})
        '
        'frmCorrection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.DockableWindow1)
        Me.Controls.Add(Me._frmCorrection_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmCorrection_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmCorrection_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmCorrection_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.stbCorrection)
        Me.KeyPreview = True
        Me.Name = "frmCorrection"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.utmCor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
