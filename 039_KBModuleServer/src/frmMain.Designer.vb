<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbrMain")
        Dim Batch As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim Options As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim Help As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim Batch1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ProcessNextBatch1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Process Next Batch")
        Dim [Exit] As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim Options1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim Polling As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Polling...")
        Dim SingleStepMode As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Single Step Mode", "")
        Dim Logging As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Logging")
        Dim Help1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim Index1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Index ...")
        Dim About1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About...")
        Dim Logging1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Logging")
        Dim AutoScroll As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Auto Scroll", "")
        Dim LogToFile As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Log to File", "")
        Dim Exit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ProcessNextBatch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Process Next Batch")
        Dim Polling1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Polling...")
        Dim About As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About...")
        Dim SingleStepMode1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Single Step Mode", "")
        Dim AutoScroll1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Auto Scroll", "")
        Dim LogToFile1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Log to File", "")
        Dim Index As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Index ...")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.lblBClassVal = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.lblBNameVal = New System.Windows.Forms.Label()
        Me.lblBatchName = New System.Windows.Forms.Label()
        Me.lblBatchClass = New System.Windows.Forms.Label()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.stbMain = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.btnReset = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNumberOfErrors = New System.Windows.Forms.Label()
        Me.lbLogs = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNumberOfWarnings = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.prbBatchProgress = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lblDoc = New System.Windows.Forms.Label()
        Me.frmMain_Fill_Panel = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrActionInfo = New System.Windows.Forms.Timer(Me.components)
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Frame1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.frmMain_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBClassVal
        '
        Me.lblBClassVal.BackColor = System.Drawing.SystemColors.Control
        Me.lblBClassVal.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBClassVal, "lblBClassVal")
        Me.lblBClassVal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBClassVal.Name = "lblBClassVal"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lblBClassVal)
        Me.Frame1.Controls.Add(Me.lblBNameVal)
        Me.Frame1.Controls.Add(Me.lblBatchName)
        Me.Frame1.Controls.Add(Me.lblBatchClass)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.Color.Navy
        Me.Frame1.Name = "Frame1"
        Me.Frame1.TabStop = False
        '
        'lblBNameVal
        '
        Me.lblBNameVal.BackColor = System.Drawing.SystemColors.Control
        Me.lblBNameVal.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBNameVal, "lblBNameVal")
        Me.lblBNameVal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBNameVal.Name = "lblBNameVal"
        '
        'lblBatchName
        '
        Me.lblBatchName.BackColor = System.Drawing.SystemColors.Control
        Me.lblBatchName.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBatchName, "lblBatchName")
        Me.lblBatchName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBatchName.Name = "lblBatchName"
        '
        'lblBatchClass
        '
        Me.lblBatchClass.BackColor = System.Drawing.SystemColors.Control
        Me.lblBatchClass.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBatchClass, "lblBatchClass")
        Me.lblBatchClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBatchClass.Name = "lblBatchClass"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Batch, Options, Help})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Batch1.SharedProps.Caption = resources.GetString("resource.Caption")
        [Exit].InstanceProps.IsFirstInGroup = True
        Batch1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ProcessNextBatch1, [Exit]})
        Options1.SharedProps.Caption = resources.GetString("resource.Caption1")
        SingleStepMode.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        Logging.InstanceProps.IsFirstInGroup = True
        Options1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Polling, SingleStepMode, Logging})
        Help1.SharedProps.Caption = resources.GetString("resource.Caption2")
        About1.InstanceProps.IsFirstInGroup = True
        Help1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Index1, About1})
        Logging1.SharedProps.Caption = resources.GetString("resource.Caption3")
        Logging1.SharedProps.Enabled = False
        Logging1.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText")
        Logging1.SharedProps.Visible = False
        AutoScroll.Checked = True
        AutoScroll.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        LogToFile.Checked = True
        LogToFile.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        Logging1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AutoScroll, LogToFile})
        Exit1.SharedProps.Caption = resources.GetString("resource.Caption4")
        Exit1.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText1")
        ProcessNextBatch.SharedProps.Caption = resources.GetString("resource.Caption5")
        ProcessNextBatch.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        ProcessNextBatch.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText2")
        Polling1.SharedProps.Caption = resources.GetString("resource.Caption6")
        Polling1.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText3")
        About.SharedProps.Caption = resources.GetString("resource.Caption7")
        SingleStepMode1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        SingleStepMode1.SharedProps.Caption = resources.GetString("resource.Caption8")
        SingleStepMode1.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F8
        SingleStepMode1.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText4")
        SingleStepMode1.SharedProps.Visible = False
        AutoScroll1.Checked = True
        AutoScroll1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        AutoScroll1.SharedProps.Caption = resources.GetString("resource.Caption9")
        AutoScroll1.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText5")
        AutoScroll1.SharedProps.Visible = False
        LogToFile1.Checked = True
        LogToFile1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        LogToFile1.SharedProps.Caption = resources.GetString("resource.Caption10")
        LogToFile1.SharedProps.Enabled = False
        LogToFile1.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText6")
        LogToFile1.SharedProps.Visible = False
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Index.SharedProps.AppearancesSmall.Appearance = Appearance1
        Index.SharedProps.Caption = resources.GetString("resource.Caption11")
        Index.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        Index.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText7")
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Batch1, Options1, Help1, Logging1, Exit1, ProcessNextBatch, Polling1, About, SingleStepMode1, AutoScroll1, LogToFile1, Index})
        Me._frmMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmMain_Toolbars_Dock_Area_Top, "_frmMain_Toolbars_Dock_Area_Top")
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Bottom
        '
        Me._frmMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmMain_Toolbars_Dock_Area_Bottom, "_frmMain_Toolbars_Dock_Area_Bottom")
        Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Left
        '
        Me._frmMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmMain_Toolbars_Dock_Area_Left, "_frmMain_Toolbars_Dock_Area_Left")
        Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Right
        '
        Me._frmMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmMain_Toolbars_Dock_Area_Right, "_frmMain_Toolbars_Dock_Area_Right")
        Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'stbMain
        '
        resources.ApplyResources(Me.stbMain, "stbMain")
        Me.stbMain.Name = "stbMain"
        UltraStatusPanel1.Key = "Main"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        resources.ApplyResources(UltraStatusPanel1, "UltraStatusPanel1")
        UltraStatusPanel2.Key = "State"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        resources.ApplyResources(UltraStatusPanel2, "UltraStatusPanel2")
        UltraStatusPanel3.Key = "Time"
        resources.ApplyResources(UltraStatusPanel3, "UltraStatusPanel3")
        Me.stbMain.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3})
        '
        'Picture1
        '
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.Frame3)
        Me.Picture1.Controls.Add(Me.Frame1)
        Me.Picture1.Controls.Add(Me.Frame2)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Picture1, "Picture1")
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Name = "Picture1"
        Me.Picture1.TabStop = True
        '
        'Frame3
        '
        resources.ApplyResources(Me.Frame3, "Frame3")
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.btnReset)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Controls.Add(Me.lblNumberOfErrors)
        Me.Frame3.Controls.Add(Me.lbLogs)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.lblNumberOfWarnings)
        Me.Frame3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame3.ForeColor = System.Drawing.Color.Navy
        Me.Frame3.Name = "Frame3"
        Me.Frame3.TabStop = False
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.Name = "btnReset"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'lblNumberOfErrors
        '
        Me.lblNumberOfErrors.BackColor = System.Drawing.SystemColors.Control
        Me.lblNumberOfErrors.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblNumberOfErrors, "lblNumberOfErrors")
        Me.lblNumberOfErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumberOfErrors.Name = "lblNumberOfErrors"
        '
        'lbLogs
        '
        resources.ApplyResources(Me.lbLogs, "lbLogs")
        Me.lbLogs.BackColor = System.Drawing.SystemColors.Window
        Me.lbLogs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLogs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbLogs.Name = "lbLogs"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'lblNumberOfWarnings
        '
        Me.lblNumberOfWarnings.BackColor = System.Drawing.SystemColors.Control
        Me.lblNumberOfWarnings.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblNumberOfWarnings, "lblNumberOfWarnings")
        Me.lblNumberOfWarnings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumberOfWarnings.Name = "lblNumberOfWarnings"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.prbBatchProgress)
        Me.Frame2.Controls.Add(Me.lblDoc)
        Me.Frame2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Frame2, "Frame2")
        Me.Frame2.ForeColor = System.Drawing.Color.Navy
        Me.Frame2.Name = "Frame2"
        Me.Frame2.TabStop = False
        '
        'prbBatchProgress
        '
        resources.ApplyResources(Me.prbBatchProgress, "prbBatchProgress")
        Me.prbBatchProgress.Name = "prbBatchProgress"
        '
        'lblDoc
        '
        Me.lblDoc.BackColor = System.Drawing.SystemColors.Control
        Me.lblDoc.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblDoc, "lblDoc")
        Me.lblDoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Tag = "Page * of #"
        '
        'frmMain_Fill_Panel
        '
        Me.frmMain_Fill_Panel.Controls.Add(Me.stbMain)
        Me.frmMain_Fill_Panel.Controls.Add(Me.Picture1)
        Me.frmMain_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.frmMain_Fill_Panel, "frmMain_Fill_Panel")
        Me.frmMain_Fill_Panel.Name = "frmMain_Fill_Panel"
        '
        'Timer
        '
        Me.Timer.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.frmMain_Fill_Panel)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me.Name = "frmMain"
        Me.Frame1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.frmMain_Fill_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lblBClassVal As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents lblBNameVal As System.Windows.Forms.Label
    Public WithEvents lblBatchName As System.Windows.Forms.Label
    Public WithEvents lblBatchClass As System.Windows.Forms.Label
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmMain_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents stbMain As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnReset As Infragistics.Win.Misc.UltraButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblNumberOfErrors As System.Windows.Forms.Label
    Public WithEvents lbLogs As System.Windows.Forms.ListBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblNumberOfWarnings As System.Windows.Forms.Label
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tmrActionInfo As System.Windows.Forms.Timer
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents prbBatchProgress As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Public WithEvents lblDoc As System.Windows.Forms.Label
End Class
