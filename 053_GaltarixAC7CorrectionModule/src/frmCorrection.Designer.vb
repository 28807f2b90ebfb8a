Partial Class frmCorrection
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCorrection))
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("CorrectionMode")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Menu")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("View")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFullImage", "")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Batch")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Field")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert OCR Value")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force Current Field")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Switch toFullKey")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Field")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert OCR Value")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force Current Field")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Switch toFullKey")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("View")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFullImage", "")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PreviousField")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextField")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearCurrentField")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomIn")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ZoomOut")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestFit")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenBatch")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CloseBatch")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SuspendBatch")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim PopupMenuTool13 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetShortcuts")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectLanguage")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NextInvalidField")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert last value")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reset Floating Windows")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool14 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ZoomTo")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
        Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopLeft")
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageTopRight")
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomLeft")
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FirstPageBottomRight")
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("First")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Last")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Insert OCR Value")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Force Current Field")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Switch toFullKey")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowFullImage", "")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetShortcuts")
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
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.CtlCorrection1 = New Galtarix.Correction.ctlCorrection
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
        Me.utmCor.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.False
        Me.utmCor.DesignerFlags = 1
        Me.utmCor.DockWithinContainer = Me
        Me.utmCor.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.utmCor.MenuAnimationStyle = CType(4, Infragistics.Win.UltraWinToolbars.MenuAnimationStyle)
        OptionSet1.AllowAllUp = False
        Me.utmCor.OptionSets.Add(OptionSet1)
        Me.utmCor.ShowFullMenusDelay = 500
        Me.utmCor.ShowMenuShadows = Infragistics.Win.DefaultableBoolean.True
        Me.utmCor.Style = CType(2, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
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
        resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool7.SharedProps")
        PopupMenuTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool5.SharedProps, "PopupMenuTool8.SharedProps")
        PopupMenuTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool9.SharedProps")
        PopupMenuTool6.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5, PopupMenuTool6})
        UltraToolbar1.ShowInToolbarList = False
        UltraToolbar2.DockedColumn = 1
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(48, 163)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(166, 24)
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        ButtonTool1.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool1, ButtonTool1, ButtonTool2, ButtonTool3})
        UltraToolbar3.DockedColumn = 0
        UltraToolbar3.DockedRow = 1
        UltraToolbar3.FloatingLocation = New System.Drawing.Point(82, 189)
        UltraToolbar3.FloatingSize = New System.Drawing.Size(102, 48)
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool9.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool6.ForceApplyResources = "SharedProps"
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6})
        UltraToolbar4.DockedColumn = 2
        UltraToolbar4.DockedRow = 1
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool14.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool9.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool9.ForceApplyResources = "SharedProps"
        ButtonTool10.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool15.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool19.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool13.SharedProps, "ButtonTool16.SharedProps")
        ButtonTool13.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool18.SharedProps")
        ButtonTool14.ForceApplyResources = "SharedProps"
        ButtonTool15.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool20.SharedProps")
        ButtonTool15.ForceApplyResources = "SharedProps"
        ButtonTool16.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool21.SharedProps")
        ButtonTool16.ForceApplyResources = "SharedProps"
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16})
        Me.utmCor.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2, UltraToolbar3, UltraToolbar4})
        PopupMenuTool7.SharedProps.Caption = resources.GetString("resource.Caption")
        PopupMenuTool7.SharedProps.Category = resources.GetString("resource.Category")
        ButtonTool19.InstanceProps.IsFirstInGroup = True
        ButtonTool20.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool20.SharedProps, "ButtonTool33.SharedProps")
        ButtonTool20.ForceApplyResources = "SharedProps"
        PopupMenuTool7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20})
        ButtonTool21.SharedProps.Caption = resources.GetString("resource.Caption1")
        ButtonTool21.SharedProps.Category = resources.GetString("resource.Category1")
        ButtonTool21.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool21.SharedProps.Shortcut = System.Windows.Forms.Shortcut.AltF4
        PopupMenuTool8.SharedProps.Caption = resources.GetString("resource.Caption2")
        PopupMenuTool8.SharedProps.Category = resources.GetString("resource.Category2")
        resources.ApplyResources(ButtonTool22.SharedProps, "ButtonTool35.SharedProps")
        ButtonTool22.ForceApplyResources = "SharedProps"
        ButtonTool23.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool23.SharedProps, "ButtonTool36.SharedProps")
        ButtonTool23.ForceApplyResources = "SharedProps"
        PopupMenuTool8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool22, ButtonTool23})
        ButtonTool24.SharedProps.Caption = resources.GetString("resource.Caption3")
        ButtonTool24.SharedProps.Category = resources.GetString("resource.Category3")
        ButtonTool24.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance1.Image = resources.GetObject("Appearance2.Image")
        resources.ApplyResources(Appearance1.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance1, "Appearance2")
        Appearance1.ForceApplyResources = "FontData|"
        ButtonTool25.SharedProps.AppearancesSmall.Appearance = Appearance1
        ButtonTool25.SharedProps.Caption = resources.GetString("resource.Caption4")
        ButtonTool25.SharedProps.Category = resources.GetString("resource.Category4")
        ButtonTool25.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        PopupMenuTool9.SharedProps.Caption = resources.GetString("resource.Caption5")
        PopupMenuTool9.SharedProps.Category = resources.GetString("resource.Category5")
        resources.ApplyResources(ButtonTool26.SharedProps, "ButtonTool57.SharedProps")
        ButtonTool26.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool27.SharedProps, "ButtonTool259.SharedProps")
        ButtonTool27.ForceApplyResources = "SharedProps"
        ButtonTool28.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool28.SharedProps, "ButtonTool32.SharedProps")
        ButtonTool28.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool29.SharedProps, "ButtonTool58.SharedProps")
        ButtonTool29.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool30.SharedProps, "ButtonTool59.SharedProps")
        ButtonTool30.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool31.SharedProps, "ButtonTool88.SharedProps")
        ButtonTool31.ForceApplyResources = "SharedProps"
        ButtonTool33.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool33.SharedProps, "ButtonTool61.SharedProps")
        ButtonTool33.ForceApplyResources = "SharedProps"
        ButtonTool34.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool34.SharedProps, "ButtonTool262.SharedProps")
        ButtonTool34.ForceApplyResources = "SharedProps"
        ButtonTool35.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool35.SharedProps, "ButtonTool265.SharedProps")
        ButtonTool35.ForceApplyResources = "SharedProps"
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35})
        PopupMenuTool10.SharedProps.Caption = resources.GetString("resource.Caption6")
        PopupMenuTool10.SharedProps.Category = resources.GetString("resource.Category6")
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        ButtonTool36.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool11.SharedProps, "PopupMenuTool16.SharedProps")
        PopupMenuTool11.ForceApplyResources = "SharedProps"
        ButtonTool39.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool39.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool39.ForceApplyResources = "SharedProps"
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool2, ButtonTool36, ButtonTool37, ButtonTool38, PopupMenuTool11, ButtonTool39})
        Appearance2.Image = resources.GetObject("Appearance11.Image")
        resources.ApplyResources(Appearance2.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance2, "Appearance11")
        Appearance2.ForceApplyResources = "FontData|"
        ButtonTool40.SharedProps.AppearancesSmall.Appearance = Appearance2
        ButtonTool40.SharedProps.Caption = resources.GetString("resource.Caption7")
        ButtonTool40.SharedProps.Category = resources.GetString("resource.Category7")
        Appearance3.Image = resources.GetObject("Appearance12.Image")
        resources.ApplyResources(Appearance3.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance3, "Appearance12")
        Appearance3.ForceApplyResources = "FontData|"
        ButtonTool41.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool41.SharedProps.Caption = resources.GetString("resource.Caption8")
        ButtonTool41.SharedProps.Category = resources.GetString("resource.Category8")
        Appearance4.Image = resources.GetObject("Appearance13.Image")
        resources.ApplyResources(Appearance4.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance4, "Appearance13")
        Appearance4.ForceApplyResources = "FontData|"
        ButtonTool42.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool42.SharedProps.Caption = resources.GetString("resource.Caption9")
        ButtonTool42.SharedProps.Category = resources.GetString("resource.Category9")
        ButtonTool42.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        ButtonTool42.SharedProps.Visible = False
        Appearance5.Image = resources.GetObject("Appearance15.Image")
        resources.ApplyResources(Appearance5.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance5, "Appearance15")
        Appearance5.ForceApplyResources = "FontData|"
        ButtonTool43.SharedProps.AppearancesSmall.Appearance = Appearance5
        ButtonTool43.SharedProps.Caption = resources.GetString("resource.Caption10")
        ButtonTool43.SharedProps.Category = resources.GetString("resource.Category10")
        ButtonTool43.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftI
        Appearance6.Image = resources.GetObject("Appearance16.Image")
        resources.ApplyResources(Appearance6.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance6, "Appearance16")
        Appearance6.ForceApplyResources = "FontData|"
        ButtonTool44.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool44.SharedProps.Caption = resources.GetString("resource.Caption11")
        ButtonTool44.SharedProps.Category = resources.GetString("resource.Category11")
        ButtonTool44.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftO
        Appearance7.Image = resources.GetObject("Appearance17.Image")
        resources.ApplyResources(Appearance7.FontData, "Appearance17.FontData")
        resources.ApplyResources(Appearance7, "Appearance17")
        Appearance7.ForceApplyResources = "FontData|"
        ButtonTool45.SharedProps.AppearancesSmall.Appearance = Appearance7
        ButtonTool45.SharedProps.Caption = resources.GetString("resource.Caption12")
        ButtonTool45.SharedProps.Category = resources.GetString("resource.Category12")
        Appearance8.Image = resources.GetObject("Appearance18.Image")
        resources.ApplyResources(Appearance8.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance8, "Appearance18")
        Appearance8.ForceApplyResources = "FontData|"
        ButtonTool46.SharedProps.AppearancesSmall.Appearance = Appearance8
        ButtonTool46.SharedProps.Caption = resources.GetString("resource.Caption13")
        ButtonTool46.SharedProps.Category = resources.GetString("resource.Category13")
        ButtonTool46.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Appearance9.Image = resources.GetObject("Appearance19.Image")
        resources.ApplyResources(Appearance9.FontData, "Appearance19.FontData")
        resources.ApplyResources(Appearance9, "Appearance19")
        Appearance9.ForceApplyResources = "FontData|"
        ButtonTool47.SharedProps.AppearancesSmall.Appearance = Appearance9
        ButtonTool47.SharedProps.Caption = resources.GetString("resource.Caption14")
        ButtonTool47.SharedProps.Category = resources.GetString("resource.Category14")
        ButtonTool47.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Appearance10.Image = resources.GetObject("Appearance20.Image")
        resources.ApplyResources(Appearance10.FontData, "Appearance20.FontData")
        resources.ApplyResources(Appearance10, "Appearance20")
        Appearance10.ForceApplyResources = "FontData|"
        ButtonTool48.SharedProps.AppearancesSmall.Appearance = Appearance10
        ButtonTool48.SharedProps.Caption = resources.GetString("resource.Caption15")
        ButtonTool48.SharedProps.Category = resources.GetString("resource.Category15")
        ButtonTool48.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        PopupMenuTool12.SharedProps.Caption = resources.GetString("resource.Caption16")
        PopupMenuTool12.SharedProps.Category = resources.GetString("resource.Category16")
        ButtonTool49.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool49.SharedProps, "ButtonTool83.SharedProps")
        ButtonTool49.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool50.SharedProps, "ButtonTool84.SharedProps")
        ButtonTool50.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool51.SharedProps, "ButtonTool85.SharedProps")
        ButtonTool51.ForceApplyResources = "SharedProps"
        ButtonTool52.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool52.SharedProps, "ButtonTool86.SharedProps")
        ButtonTool52.ForceApplyResources = "SharedProps"
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool49, ButtonTool50, ButtonTool51, ButtonTool52})
        PopupMenuTool13.SharedProps.Caption = resources.GetString("resource.Caption17")
        PopupMenuTool13.SharedProps.Category = resources.GetString("resource.Category17")
        ButtonTool53.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool53.SharedProps, "ButtonTool99.SharedProps")
        ButtonTool53.ForceApplyResources = "SharedProps"
        ButtonTool54.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool54.SharedProps, "ButtonTool13.SharedProps")
        ButtonTool54.ForceApplyResources = "SharedProps"
        ButtonTool55.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool55.SharedProps, "ButtonTool100.SharedProps")
        ButtonTool55.ForceApplyResources = "SharedProps"
        PopupMenuTool13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool53, ButtonTool54, ButtonTool55})
        ButtonTool56.SharedProps.Caption = resources.GetString("resource.Caption18")
        ButtonTool56.SharedProps.Category = resources.GetString("resource.Category18")
        ButtonTool56.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance11.Image = resources.GetObject("Appearance23.Image")
        resources.ApplyResources(Appearance11.FontData, "Appearance23.FontData")
        resources.ApplyResources(Appearance11, "Appearance23")
        Appearance11.ForceApplyResources = "FontData|"
        ButtonTool57.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool57.SharedProps.Caption = resources.GetString("resource.Caption19")
        ButtonTool57.SharedProps.Category = resources.GetString("resource.Category19")
        Appearance12.Image = resources.GetObject("Appearance26.Image")
        resources.ApplyResources(Appearance12.FontData, "Appearance26.FontData")
        resources.ApplyResources(Appearance12, "Appearance26")
        Appearance12.ForceApplyResources = "FontData|"
        ButtonTool58.SharedProps.AppearancesSmall.Appearance = Appearance12
        ButtonTool58.SharedProps.Caption = resources.GetString("resource.Caption20")
        ButtonTool58.SharedProps.Category = resources.GetString("resource.Category20")
        ButtonTool58.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Appearance13.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.Dupe
        resources.ApplyResources(Appearance13.FontData, "Appearance21.FontData")
        resources.ApplyResources(Appearance13, "Appearance21")
        Appearance13.ForceApplyResources = "FontData|"
        ButtonTool59.SharedProps.AppearancesSmall.Appearance = Appearance13
        ButtonTool59.SharedProps.Caption = resources.GetString("resource.Caption21")
        ButtonTool59.SharedProps.Category = resources.GetString("resource.Category21")
        ButtonTool59.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        ButtonTool59.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F4
        Appearance14.Image = resources.GetObject("Appearance33.Image")
        resources.ApplyResources(Appearance14.FontData, "Appearance33.FontData")
        resources.ApplyResources(Appearance14, "Appearance33")
        Appearance14.ForceApplyResources = "FontData|"
        ButtonTool60.SharedProps.AppearancesSmall.Appearance = Appearance14
        ButtonTool60.SharedProps.Caption = resources.GetString("resource.Caption22")
        ButtonTool60.SharedProps.Category = resources.GetString("resource.Category22")
        ButtonTool60.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        ButtonTool61.SharedProps.Caption = resources.GetString("resource.Caption23")
        ButtonTool61.SharedProps.Category = resources.GetString("resource.Category23")
        ButtonTool61.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance15.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.Cut_16
        resources.ApplyResources(Appearance15.FontData, "Appearance34.FontData")
        resources.ApplyResources(Appearance15, "Appearance34")
        Appearance15.ForceApplyResources = "FontData|"
        ButtonTool62.SharedProps.AppearancesSmall.Appearance = Appearance15
        ButtonTool62.SharedProps.Caption = resources.GetString("resource.Caption24")
        ButtonTool62.SharedProps.Category = resources.GetString("resource.Category24")
        ButtonTool62.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool62.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Appearance16.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.Copy_16
        resources.ApplyResources(Appearance16.FontData, "Appearance35.FontData")
        resources.ApplyResources(Appearance16, "Appearance35")
        Appearance16.ForceApplyResources = "FontData|"
        ButtonTool63.SharedProps.AppearancesSmall.Appearance = Appearance16
        ButtonTool63.SharedProps.Caption = resources.GetString("resource.Caption25")
        ButtonTool63.SharedProps.Category = resources.GetString("resource.Category25")
        ButtonTool63.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool63.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Appearance17.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.Paste_16
        resources.ApplyResources(Appearance17.FontData, "Appearance36.FontData")
        resources.ApplyResources(Appearance17, "Appearance36")
        Appearance17.ForceApplyResources = "FontData|"
        ButtonTool64.SharedProps.AppearancesSmall.Appearance = Appearance17
        ButtonTool64.SharedProps.Caption = resources.GetString("resource.Caption26")
        ButtonTool64.SharedProps.Category = resources.GetString("resource.Category26")
        ButtonTool64.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool64.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        PopupMenuTool14.SharedProps.Caption = resources.GetString("resource.Caption27")
        PopupMenuTool14.SharedProps.Category = resources.GetString("resource.Category27")
        PopupMenuTool14.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        resources.ApplyResources(ButtonTool65.SharedProps, "ButtonTool233.SharedProps")
        ButtonTool65.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool66.SharedProps, "ButtonTool234.SharedProps")
        ButtonTool66.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool67.SharedProps, "ButtonTool235.SharedProps")
        ButtonTool67.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool68.SharedProps, "ButtonTool236.SharedProps")
        ButtonTool68.ForceApplyResources = "SharedProps"
        PopupMenuTool14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool65, ButtonTool66, ButtonTool67, ButtonTool68})
        ButtonTool69.SharedProps.Caption = resources.GetString("resource.Caption28")
        ButtonTool69.SharedProps.Category = resources.GetString("resource.Category28")
        ButtonTool69.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool70.SharedProps.Caption = resources.GetString("resource.Caption29")
        ButtonTool70.SharedProps.Category = resources.GetString("resource.Category29")
        ButtonTool70.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool71.SharedProps.Caption = resources.GetString("resource.Caption30")
        ButtonTool71.SharedProps.Category = resources.GetString("resource.Category30")
        ButtonTool71.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool72.SharedProps.Caption = resources.GetString("resource.Caption31")
        ButtonTool72.SharedProps.Category = resources.GetString("resource.Category31")
        ButtonTool72.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance18.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.FirstField
        resources.ApplyResources(Appearance18.FontData, "Appearance22.FontData")
        resources.ApplyResources(Appearance18, "Appearance22")
        Appearance18.ForceApplyResources = "FontData|"
        ButtonTool73.SharedProps.AppearancesSmall.Appearance = Appearance18
        resources.ApplyResources(ButtonTool73.SharedProps, "ButtonTool82.SharedProps")
        ButtonTool73.ForceApplyResources = "SharedProps"
        Appearance19.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.LastField
        resources.ApplyResources(Appearance19.FontData, "Appearance27.FontData")
        resources.ApplyResources(Appearance19, "Appearance27")
        Appearance19.ForceApplyResources = "FontData|"
        ButtonTool74.SharedProps.AppearancesSmall.Appearance = Appearance19
        resources.ApplyResources(ButtonTool74.SharedProps, "ButtonTool87.SharedProps")
        ButtonTool74.ForceApplyResources = "SharedProps"
        Appearance20.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.OCRResult
        resources.ApplyResources(Appearance20.FontData, "Appearance28.FontData")
        resources.ApplyResources(Appearance20, "Appearance28")
        Appearance20.ForceApplyResources = "FontData|"
        ButtonTool75.SharedProps.AppearancesSmall.Appearance = Appearance20
        resources.ApplyResources(ButtonTool75.SharedProps, "ButtonTool90.SharedProps")
        ButtonTool75.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F8
        ButtonTool75.ForceApplyResources = "SharedProps"
        Appearance21.Image = resources.GetObject("Appearance30.Image")
        resources.ApplyResources(Appearance21.FontData, "Appearance30.FontData")
        resources.ApplyResources(Appearance21, "Appearance30")
        Appearance21.ForceApplyResources = "FontData|"
        ButtonTool76.SharedProps.AppearancesSmall.Appearance = Appearance21
        resources.ApplyResources(ButtonTool76.SharedProps, "ButtonTool261.SharedProps")
        ButtonTool76.ForceApplyResources = "SharedProps"
        Appearance22.Image = Global.Galtarix.AC7.Correction.Module.My.Resources.Resources.BlankField
        resources.ApplyResources(Appearance22.FontData, "Appearance29.FontData")
        resources.ApplyResources(Appearance22, "Appearance29")
        Appearance22.ForceApplyResources = "FontData|"
        ButtonTool77.SharedProps.AppearancesSmall.Appearance = Appearance22
        resources.ApplyResources(ButtonTool77.SharedProps, "ButtonTool264.SharedProps")
        ButtonTool77.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F12
        ButtonTool77.ForceApplyResources = "SharedProps"
        Appearance23.Image = resources.GetObject("Appearance24.Image")
        resources.ApplyResources(Appearance23.FontData, "Appearance24.FontData")
        resources.ApplyResources(Appearance23, "Appearance24")
        Appearance23.ForceApplyResources = "FontData|"
        StateButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance23
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool4.SharedProps")
        StateButtonTool3.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        StateButtonTool3.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F9
        StateButtonTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool78.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool78.SharedProps.Enabled = False
        ButtonTool78.SharedProps.Visible = False
        ButtonTool78.ForceApplyResources = "SharedProps"
        Me.utmCor.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool7, ButtonTool21, PopupMenuTool8, ButtonTool24, ButtonTool25, PopupMenuTool9, PopupMenuTool10, ButtonTool40, ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, PopupMenuTool12, PopupMenuTool13, ButtonTool56, ButtonTool57, ButtonTool58, ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62, ButtonTool63, ButtonTool64, PopupMenuTool14, ButtonTool69, ButtonTool70, ButtonTool71, ButtonTool72, ButtonTool73, ButtonTool74, ButtonTool75, ButtonTool76, ButtonTool77, StateButtonTool3, ButtonTool78})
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
        UltraStatusPanel1.Style = CType(9, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        UltraStatusPanel1.Visible = False
        UltraStatusPanel1.Width = 130
        UltraStatusPanel2.Key = "Info"
        UltraStatusPanel2.MinWidth = 300
        UltraStatusPanel2.SizingMode = CType(3, Infragistics.Win.UltraWinStatusBar.PanelSizingMode)
        UltraStatusPanel2.Width = 300
        UltraStatusPanel3.Key = "Keyboard"
        UltraStatusPanel3.KeyStateInfo.DisplayStyle = CType(0, Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle)
        UltraStatusPanel3.KeyStateInfo.Key = CType(45, Infragistics.Win.UltraWinStatusBar.KeyState)
        UltraStatusPanel3.Style = CType(6, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        UltraStatusPanel3.Width = 35
        UltraStatusPanel4.Key = "KeyboardNumLock"
        UltraStatusPanel4.KeyStateInfo.DisplayStyle = CType(0, Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle)
        UltraStatusPanel4.Style = CType(6, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        UltraStatusPanel4.Width = 35
        UltraStatusPanel5.Key = "KeyboardCaps"
        UltraStatusPanel5.KeyStateInfo.DisplayStyle = CType(0, Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle)
        UltraStatusPanel5.KeyStateInfo.Key = CType(20, Infragistics.Win.UltraWinStatusBar.KeyState)
        UltraStatusPanel5.Style = CType(6, Infragistics.Win.UltraWinStatusBar.PanelStyle)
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
