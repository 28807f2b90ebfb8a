Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ChartPen1 As ChartPen = New ChartPen
        Dim ChartPen2 As ChartPen = New ChartPen
        Dim ChartPen3 As ChartPen = New ChartPen
        Dim ChartPen4 As ChartPen = New ChartPen
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbrMain")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Batch")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Process Next Batch")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Options")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Polling...")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Single Step Mode", "")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Logging")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Index ...")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About...")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Logging")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Auto Scroll", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Log to File", "")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Process Next Batch")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Polling...")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About...")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Single Step Mode", "")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Auto Scroll", "")
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Log to File", "")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Index ...")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Me.frmMain_Fill_Panel = New System.Windows.Forms.Panel
        Me.stbMain = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.prbConfidence = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.prbFields = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.frmCurrentImage = New System.Windows.Forms.GroupBox
        Me.Panel_MpsViewer1 = New System.Windows.Forms.Panel
        Me.MpsViewer1 = New Galtarix.Memphis.Viewer.AxMpsViewer
        Me.Panel_MpsViewer1_Shadow = New System.Windows.Forms.Panel
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.btnReset = New Infragistics.Win.Misc.UltraButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNumberOfErrors = New System.Windows.Forms.Label
        Me.lstEventLog = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblNumberOfWarnings = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.PerformanceChart = New PerformanceChartControl
        Me.prbCPUUsage = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.lblCPUUsage = New System.Windows.Forms.Label
        Me.prbBatchProgress = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.lblDoc = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.lblBClassVal = New System.Windows.Forms.Label
        Me.lblBNameVal = New System.Windows.Forms.Label
        Me.lblBatchName = New System.Windows.Forms.Label
        Me.lblBatchClass = New System.Windows.Forms.Label
        Me.lblPrjDesc = New System.Windows.Forms.Label
        Me.picHideViewer = New System.Windows.Forms.PictureBox
        Me.picShowViewer = New System.Windows.Forms.PictureBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Panel_Tree_Fields = New System.Windows.Forms.Panel
        Me.Tree_Fields = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.tmrPolling = New System.Windows.Forms.Timer(Me.components)
        Me.tmrActionInfo = New System.Windows.Forms.Timer(Me.components)
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.frmMain_Fill_Panel.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.frmCurrentImage.SuspendLayout()
        Me.Panel_MpsViewer1.SuspendLayout()
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.picHideViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picShowViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        Me.Panel_Tree_Fields.SuspendLayout()
        CType(Me.Tree_Fields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmMain_Fill_Panel
        '
        Me.frmMain_Fill_Panel.Controls.Add(Me.stbMain)
        Me.frmMain_Fill_Panel.Controls.Add(Me.Picture1)
        Me.frmMain_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.frmMain_Fill_Panel, "frmMain_Fill_Panel")
        Me.frmMain_Fill_Panel.Name = "frmMain_Fill_Panel"
        '
        'stbMain
        '
        resources.ApplyResources(Me.stbMain, "stbMain")
        Me.stbMain.Name = "stbMain"
        UltraStatusPanel1.Key = "Main"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        resources.ApplyResources(UltraStatusPanel1, "UltraStatusPanel1")
        UltraStatusPanel2.Key = "State"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        resources.ApplyResources(UltraStatusPanel2, "UltraStatusPanel2")
        UltraStatusPanel3.Key = "Time"
        resources.ApplyResources(UltraStatusPanel3, "UltraStatusPanel3")
        Me.stbMain.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3})
        '
        'Picture1
        '
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.GroupBox1)
        Me.Picture1.Controls.Add(Me.frmCurrentImage)
        Me.Picture1.Controls.Add(Me.Frame3)
        Me.Picture1.Controls.Add(Me.Frame2)
        Me.Picture1.Controls.Add(Me.Frame1)
        Me.Picture1.Controls.Add(Me.picHideViewer)
        Me.Picture1.Controls.Add(Me.picShowViewer)
        Me.Picture1.Controls.Add(Me.Frame4)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Picture1, "Picture1")
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Name = "Picture1"
        Me.Picture1.TabStop = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.prbConfidence)
        Me.GroupBox1.Controls.Add(Me.prbFields)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'prbConfidence
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.prbConfidence.Appearance = Appearance1
        resources.ApplyResources(Me.prbConfidence, "prbConfidence")
        Me.prbConfidence.Name = "prbConfidence"
        Me.prbConfidence.Step = 1
        Me.prbConfidence.Value = 50
        '
        'prbFields
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.prbFields.Appearance = Appearance2
        resources.ApplyResources(Me.prbFields, "prbFields")
        Me.prbFields.Maximum = 1
        Me.prbFields.Name = "prbFields"
        Me.prbFields.Step = 1
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'frmCurrentImage
        '
        Me.frmCurrentImage.BackColor = System.Drawing.SystemColors.Control
        Me.frmCurrentImage.Controls.Add(Me.Panel_MpsViewer1)
        Me.frmCurrentImage.Controls.Add(Me.Panel_MpsViewer1_Shadow)
        Me.frmCurrentImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.frmCurrentImage, "frmCurrentImage")
        Me.frmCurrentImage.ForeColor = System.Drawing.Color.Navy
        Me.frmCurrentImage.Name = "frmCurrentImage"
        Me.frmCurrentImage.TabStop = False
        '
        'Panel_MpsViewer1
        '
        Me.Panel_MpsViewer1.Controls.Add(Me.MpsViewer1)
        resources.ApplyResources(Me.Panel_MpsViewer1, "Panel_MpsViewer1")
        Me.Panel_MpsViewer1.Name = "Panel_MpsViewer1"
        '
        'MpsViewer1
        '
        resources.ApplyResources(Me.MpsViewer1, "MpsViewer1")
        Me.MpsViewer1.Name = "MpsViewer1"
        Me.MpsViewer1.OcxState = CType(resources.GetObject("MpsViewer1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Panel_MpsViewer1_Shadow
        '
        resources.ApplyResources(Me.Panel_MpsViewer1_Shadow, "Panel_MpsViewer1_Shadow")
        Me.Panel_MpsViewer1_Shadow.BackColor = System.Drawing.Color.Gray
        Me.Panel_MpsViewer1_Shadow.Name = "Panel_MpsViewer1_Shadow"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.btnReset)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Controls.Add(Me.lblNumberOfErrors)
        Me.Frame3.Controls.Add(Me.lstEventLog)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.lblNumberOfWarnings)
        Me.Frame3.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Frame3, "Frame3")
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
        'lstEventLog
        '
        Me.lstEventLog.BackColor = System.Drawing.SystemColors.Window
        Me.lstEventLog.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lstEventLog, "lstEventLog")
        Me.lstEventLog.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstEventLog.Name = "lstEventLog"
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
        Me.Frame2.Controls.Add(Me.PerformanceChart)
        Me.Frame2.Controls.Add(Me.prbCPUUsage)
        Me.Frame2.Controls.Add(Me.lblCPUUsage)
        Me.Frame2.Controls.Add(Me.prbBatchProgress)
        Me.Frame2.Controls.Add(Me.lblDoc)
        Me.Frame2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Frame2, "Frame2")
        Me.Frame2.ForeColor = System.Drawing.Color.Navy
        Me.Frame2.Name = "Frame2"
        Me.Frame2.TabStop = False
        '
        'PerformanceChart
        '
        Me.PerformanceChart.BorderStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.PerformanceChart.ChartStyle.AntiAliasing = True
        ChartPen1.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ChartPen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        ChartPen1.Width = 1.0!
        Me.PerformanceChart.ChartStyle.AverageLinePen = ChartPen1
        Me.PerformanceChart.ChartStyle.BackgroundColorBottom = System.Drawing.Color.Black
        Me.PerformanceChart.ChartStyle.BackgroundColorTop = System.Drawing.Color.Black
        ChartPen2.Color = System.Drawing.Color.Lime
        ChartPen2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        ChartPen2.Width = 2.0!
        Me.PerformanceChart.ChartStyle.ChartLinePen = ChartPen2
        ChartPen3.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartPen3.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        ChartPen3.Width = 1.0!
        Me.PerformanceChart.ChartStyle.HorizontalGridPen = ChartPen3
        Me.PerformanceChart.ChartStyle.ShowAverageLine = True
        Me.PerformanceChart.ChartStyle.ShowHorizontalGridLines = True
        Me.PerformanceChart.ChartStyle.ShowVerticalGridLines = True
        ChartPen4.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartPen4.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        ChartPen4.Width = 1.0!
        Me.PerformanceChart.ChartStyle.VerticalGridPen = ChartPen4
        resources.ApplyResources(Me.PerformanceChart, "PerformanceChart")
        Me.PerformanceChart.Name = "PerformanceChart"
        Me.PerformanceChart.ScaleMode = ScaleMode.Absolute
        Me.PerformanceChart.SpacingInPixels = 1
        Me.PerformanceChart.TimerInterval = 100
        Me.PerformanceChart.TimerMode = TimerMode.Disabled
        '
        'prbCPUUsage
        '
        resources.ApplyResources(Me.prbCPUUsage, "prbCPUUsage")
        Me.prbCPUUsage.Name = "prbCPUUsage"
        '
        'lblCPUUsage
        '
        Me.lblCPUUsage.BackColor = System.Drawing.SystemColors.Control
        Me.lblCPUUsage.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblCPUUsage, "lblCPUUsage")
        Me.lblCPUUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCPUUsage.Name = "lblCPUUsage"
        Me.lblCPUUsage.Tag = "Page * of #"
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
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lblBClassVal)
        Me.Frame1.Controls.Add(Me.lblBNameVal)
        Me.Frame1.Controls.Add(Me.lblBatchName)
        Me.Frame1.Controls.Add(Me.lblBatchClass)
        Me.Frame1.Controls.Add(Me.lblPrjDesc)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.Color.Navy
        Me.Frame1.Name = "Frame1"
        Me.Frame1.TabStop = False
        '
        'lblBClassVal
        '
        Me.lblBClassVal.BackColor = System.Drawing.SystemColors.Control
        Me.lblBClassVal.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBClassVal, "lblBClassVal")
        Me.lblBClassVal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBClassVal.Name = "lblBClassVal"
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
        'lblPrjDesc
        '
        Me.lblPrjDesc.AutoEllipsis = True
        resources.ApplyResources(Me.lblPrjDesc, "lblPrjDesc")
        Me.lblPrjDesc.Name = "lblPrjDesc"
        '
        'picHideViewer
        '
        Me.picHideViewer.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.picHideViewer, "picHideViewer")
        Me.picHideViewer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picHideViewer.Name = "picHideViewer"
        Me.picHideViewer.TabStop = False
        '
        'picShowViewer
        '
        Me.picShowViewer.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.picShowViewer, "picShowViewer")
        Me.picShowViewer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picShowViewer.Name = "picShowViewer"
        Me.picShowViewer.TabStop = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Panel_Tree_Fields)
        Me.Frame4.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Frame4, "Frame4")
        Me.Frame4.ForeColor = System.Drawing.Color.Navy
        Me.Frame4.Name = "Frame4"
        Me.Frame4.TabStop = False
        '
        'Panel_Tree_Fields
        '
        Me.Panel_Tree_Fields.Controls.Add(Me.Tree_Fields)
        resources.ApplyResources(Me.Panel_Tree_Fields, "Panel_Tree_Fields")
        Me.Panel_Tree_Fields.Name = "Panel_Tree_Fields"
        '
        'Tree_Fields
        '
        resources.ApplyResources(Me.Tree_Fields, "Tree_Fields")
        Me.Tree_Fields.Name = "Tree_Fields"
        Me.Tree_Fields.OcxState = CType(resources.GetObject("Tree_Fields.OcxState"), System.Windows.Forms.AxHost.State)
        '
        '_frmMain_Toolbars_Dock_Area_Top
        '
        Me._frmMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._frmMain_Toolbars_Dock_Area_Top, "_frmMain_Toolbars_Dock_Area_Top")
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        resources.ApplyResources(PopupMenuTool1.SharedProps, "PopupMenuTool1.SharedProps")
        PopupMenuTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool2.SharedProps, "PopupMenuTool2.SharedProps")
        PopupMenuTool2.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool3.SharedProps, "PopupMenuTool3.SharedProps")
        PopupMenuTool3.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        PopupMenuTool4.SharedProps.Caption = resources.GetString("resource.Caption")
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.ForceApplyResources = "SharedProps"
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.ForceApplyResources = "SharedProps"
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        PopupMenuTool5.SharedProps.Caption = resources.GetString("resource.Caption1")
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        StateButtonTool1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        resources.ApplyResources(StateButtonTool1.SharedProps, "StateButtonTool1.SharedProps")
        StateButtonTool1.ForceApplyResources = "SharedProps"
        PopupMenuTool6.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool6.SharedProps")
        PopupMenuTool6.ForceApplyResources = "SharedProps"
        PopupMenuTool5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, StateButtonTool1, PopupMenuTool6})
        PopupMenuTool7.SharedProps.Caption = resources.GetString("resource.Caption2")
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        PopupMenuTool7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5})
        PopupMenuTool8.SharedProps.Caption = resources.GetString("resource.Caption3")
        PopupMenuTool8.SharedProps.Enabled = False
        PopupMenuTool8.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText")
        PopupMenuTool8.SharedProps.Visible = False
        StateButtonTool2.Checked = True
        StateButtonTool2.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        resources.ApplyResources(StateButtonTool2.SharedProps, "StateButtonTool2.SharedProps")
        StateButtonTool2.ForceApplyResources = "SharedProps"
        StateButtonTool3.Checked = True
        StateButtonTool3.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        resources.ApplyResources(StateButtonTool3.SharedProps, "StateButtonTool3.SharedProps")
        StateButtonTool3.ForceApplyResources = "SharedProps"
        PopupMenuTool8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool2, StateButtonTool3})
        ButtonTool6.SharedProps.Caption = resources.GetString("resource.Caption4")
        ButtonTool6.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText1")
        ButtonTool7.SharedProps.Caption = resources.GetString("resource.Caption5")
        ButtonTool7.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        ButtonTool7.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText2")
        ButtonTool8.SharedProps.Caption = resources.GetString("resource.Caption6")
        ButtonTool8.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText3")
        ButtonTool9.SharedProps.Caption = resources.GetString("resource.Caption7")
        StateButtonTool4.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool4.SharedProps.Caption = resources.GetString("resource.Caption8")
        StateButtonTool4.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F8
        StateButtonTool4.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText4")
        StateButtonTool4.SharedProps.Visible = False
        StateButtonTool5.Checked = True
        StateButtonTool5.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool5.SharedProps.Caption = resources.GetString("resource.Caption9")
        StateButtonTool5.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText5")
        StateButtonTool5.SharedProps.Visible = False
        StateButtonTool6.Checked = True
        StateButtonTool6.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        StateButtonTool6.SharedProps.Caption = resources.GetString("resource.Caption10")
        StateButtonTool6.SharedProps.Enabled = False
        StateButtonTool6.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText6")
        StateButtonTool6.SharedProps.Visible = False
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool11.SharedProps.Caption = resources.GetString("resource.Caption11")
        ButtonTool11.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        ButtonTool11.SharedProps.ToolTipText = resources.GetString("resource.ToolTipText7")
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool4, PopupMenuTool5, PopupMenuTool7, PopupMenuTool8, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, StateButtonTool4, StateButtonTool5, StateButtonTool6, ButtonTool11})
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
        'tmrPolling
        '
        Me.tmrPolling.Interval = 1000
        '
        'UpdateTimer
        '
        Me.UpdateTimer.Interval = 200
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.frmMain_Fill_Panel)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.frmMain_Fill_Panel.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.frmCurrentImage.ResumeLayout(False)
        Me.Panel_MpsViewer1.ResumeLayout(False)
        CType(Me.MpsViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.picHideViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picShowViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.Panel_Tree_Fields.ResumeLayout(False)
        CType(Me.Tree_Fields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frmMain_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents stbMain As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel_Tree_Fields As System.Windows.Forms.Panel
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents prbConfidence As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents prbFields As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel_MpsViewer1 As System.Windows.Forms.Panel
    Friend WithEvents Panel_MpsViewer1_Shadow As System.Windows.Forms.Panel
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents lstEventLog As System.Windows.Forms.ListBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents prbBatchProgress As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Public WithEvents lblDoc As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents lblBClassVal As System.Windows.Forms.Label
    Public WithEvents lblBNameVal As System.Windows.Forms.Label
    Public WithEvents lblBatchName As System.Windows.Forms.Label
    Public WithEvents lblBatchClass As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Public WithEvents picHideViewer As System.Windows.Forms.PictureBox
    Public WithEvents picShowViewer As System.Windows.Forms.PictureBox
    Public WithEvents frmCurrentImage As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrjDesc As System.Windows.Forms.Label
    Public WithEvents lblCPUUsage As System.Windows.Forms.Label
    Public WithEvents lblNumberOfWarnings As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents lblNumberOfErrors As System.Windows.Forms.Label
    Friend WithEvents tmrPolling As System.Windows.Forms.Timer
    Friend WithEvents tmrActionInfo As System.Windows.Forms.Timer
    Private WithEvents Tree_Fields As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Private WithEvents MpsViewer1 As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents prbCPUUsage As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents PerformanceChart As PerformanceChartControl
    Friend WithEvents UpdateTimer As System.Windows.Forms.Timer
    Friend WithEvents btnReset As Infragistics.Win.Misc.UltraButton

End Class
