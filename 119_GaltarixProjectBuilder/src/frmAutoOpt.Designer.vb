<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAutoOpt
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoOpt))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PaintElement1 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim GradientEffect1 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect
        Dim LineChartAppearance1 As Infragistics.UltraChart.Resources.Appearance.LineChartAppearance = New Infragistics.UltraChart.Resources.Appearance.LineChartAppearance
        Dim LineAppearance1 As Infragistics.UltraChart.Resources.Appearance.LineAppearance = New Infragistics.UltraChart.Resources.Appearance.LineAppearance
        Dim PaintElement2 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim LineAppearance2 As Infragistics.UltraChart.Resources.Appearance.LineAppearance = New Infragistics.UltraChart.Resources.Appearance.LineAppearance
        Dim PaintElement3 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim LineAppearance3 As Infragistics.UltraChart.Resources.Appearance.LineAppearance = New Infragistics.UltraChart.Resources.Appearance.LineAppearance
        Dim PaintElement4 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAdvanced = New Infragistics.Win.Misc.UltraButton
        Me.CscErrorMatrix1 = New Galtarix.Cascade.Stat.AxCscErrorMatrix
        Me.Frame1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbDocSet = New System.Windows.Forms.Label
        Me.lbSubSet = New System.Windows.Forms.Label
        Me.btnClose = New Infragistics.Win.Misc.UltraButton
        Me.btnStop = New Infragistics.Win.Misc.UltraButton
        Me.btnStart = New Infragistics.Win.Misc.UltraButton
        Me.lblStartPrecision = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblMaxPrecision = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton
        Me.PrecisionChart = New Infragistics.Win.UltraWinChart.UltraChart
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.CscErrorMatrix1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrecisionChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Appearance1
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Right
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = ""
        Me.btnAdvanced.Appearance = Appearance1
        Me.btnAdvanced.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnAdvanced.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnAdvanced, "btnAdvanced")
        Me.btnAdvanced.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAdvanced.Name = "btnAdvanced"
        '
        'CscErrorMatrix1
        '
        resources.ApplyResources(Me.CscErrorMatrix1, "CscErrorMatrix1")
        Me.CscErrorMatrix1.Name = "CscErrorMatrix1"
        Me.CscErrorMatrix1.OcxState = CType(resources.GetObject("CscErrorMatrix1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Frame1
        '
        Me.Frame1.BackColorInternal = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.lbDocSet)
        Me.Frame1.Controls.Add(Me.lbSubSet)
        resources.ApplyResources(Me.Frame1, "Frame1")
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Name = "Frame1"
        Me.Frame1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Standard
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.SystemColors.Window
        Me.Label4.Name = "Label4"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Name = "Label1"
        '
        'lbDocSet
        '
        resources.ApplyResources(Me.lbDocSet, "lbDocSet")
        Me.lbDocSet.BackColor = System.Drawing.SystemColors.Window
        Me.lbDocSet.Name = "lbDocSet"
        '
        'lbSubSet
        '
        resources.ApplyResources(Me.lbSubSet, "lbSubSet")
        Me.lbSubSet.BackColor = System.Drawing.SystemColors.Window
        Me.lbSubSet.Name = "lbSubSet"
        '
        'btnClose
        '
        Me.btnClose.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Name = "btnClose"
        '
        'btnStop
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4, "Appearance4")
        Appearance4.ForceApplyResources = ""
        Me.btnStop.Appearance = Appearance4
        Me.btnStop.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnStop.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnStop, "btnStop")
        Me.btnStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStop.Name = "btnStop"
        '
        'btnStart
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.btnStart.Appearance = Appearance5
        Me.btnStart.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnStart.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStart.Name = "btnStart"
        '
        'lblStartPrecision
        '
        Me.lblStartPrecision.BackColor = System.Drawing.SystemColors.Control
        Me.lblStartPrecision.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblStartPrecision, "lblStartPrecision")
        Me.lblStartPrecision.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStartPrecision.Name = "lblStartPrecision"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'lblMaxPrecision
        '
        Me.lblMaxPrecision.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxPrecision.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblMaxPrecision, "lblMaxPrecision")
        Me.lblMaxPrecision.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxPrecision.Name = "lblMaxPrecision"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'StatusBar1
        '
        resources.ApplyResources(Me.StatusBar1, "StatusBar1")
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        '
        'StatusBarPanel1
        '
        resources.ApplyResources(Me.StatusBarPanel1, "StatusBarPanel1")
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        resources.ApplyResources(Me.StatusBarPanel2, "StatusBarPanel2")
        '
        'StatusBarPanel3
        '
        resources.ApplyResources(Me.StatusBarPanel3, "StatusBarPanel3")
        '
        'btnHelp
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = ""
        Me.btnHelp.Appearance = Appearance6
        Me.btnHelp.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Name = "btnHelp"
        '
        'PrecisionChart
        '
        Me.PrecisionChart.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.LineChart
        Me.PrecisionChart.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement1.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement1.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.PrecisionChart.Axis.PE = PaintElement1
        Me.PrecisionChart.Axis.X.Extent = 32
        Me.PrecisionChart.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.PrecisionChart.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.PrecisionChart.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.PrecisionChart.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.PrecisionChart.Axis.X.Labels.SeriesLabels.FormatString = """"""
        Me.PrecisionChart.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.PrecisionChart.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.X.LineThickness = 1
        Me.PrecisionChart.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.PrecisionChart.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.X.MajorGridLines.Visible = True
        Me.PrecisionChart.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.PrecisionChart.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.X.MinorGridLines.Visible = False
        Me.PrecisionChart.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.PrecisionChart.Axis.X.Visible = True
        Me.PrecisionChart.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.PrecisionChart.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.PrecisionChart.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.PrecisionChart.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.PrecisionChart.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.PrecisionChart.Axis.X2.Labels.SeriesLabels.FormatString = """"""
        Me.PrecisionChart.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.PrecisionChart.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.PrecisionChart.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.X2.Labels.Visible = False
        Me.PrecisionChart.Axis.X2.LineThickness = 1
        Me.PrecisionChart.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.PrecisionChart.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.X2.MajorGridLines.Visible = True
        Me.PrecisionChart.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.PrecisionChart.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.X2.MinorGridLines.Visible = False
        Me.PrecisionChart.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.PrecisionChart.Axis.X2.Visible = False
        Me.PrecisionChart.Axis.Y.Extent = 32
        Me.PrecisionChart.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.PrecisionChart.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.PrecisionChart.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.PrecisionChart.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.PrecisionChart.Axis.Y.Labels.SeriesLabels.FormatString = """"""
        Me.PrecisionChart.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.PrecisionChart.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Y.LineThickness = 1
        Me.PrecisionChart.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.PrecisionChart.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Y.MajorGridLines.Visible = True
        Me.PrecisionChart.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.PrecisionChart.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Y.MinorGridLines.Visible = False
        Me.PrecisionChart.Axis.Y.RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Custom
        Me.PrecisionChart.Axis.Y.TickmarkInterval = 50.0R
        Me.PrecisionChart.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.PrecisionChart.Axis.Y.Visible = True
        Me.PrecisionChart.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.PrecisionChart.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.PrecisionChart.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.PrecisionChart.Axis.Y2.Labels.SeriesLabels.FormatString = """"""
        Me.PrecisionChart.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Y2.Labels.Visible = False
        Me.PrecisionChart.Axis.Y2.LineThickness = 1
        Me.PrecisionChart.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.PrecisionChart.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Y2.MajorGridLines.Visible = True
        Me.PrecisionChart.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.PrecisionChart.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Y2.MinorGridLines.Visible = False
        Me.PrecisionChart.Axis.Y2.TickmarkInterval = 50.0R
        Me.PrecisionChart.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.PrecisionChart.Axis.Y2.Visible = False
        Me.PrecisionChart.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.PrecisionChart.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.Z.Labels.ItemFormatString = """"""
        Me.PrecisionChart.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.PrecisionChart.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Z.Labels.Visible = False
        Me.PrecisionChart.Axis.Z.LineThickness = 1
        Me.PrecisionChart.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.PrecisionChart.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Z.MajorGridLines.Visible = True
        Me.PrecisionChart.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.PrecisionChart.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Z.MinorGridLines.Visible = False
        Me.PrecisionChart.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.PrecisionChart.Axis.Z.Visible = False
        Me.PrecisionChart.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.PrecisionChart.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.Z2.Labels.ItemFormatString = """"""
        Me.PrecisionChart.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.PrecisionChart.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.PrecisionChart.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.PrecisionChart.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.PrecisionChart.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.PrecisionChart.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.PrecisionChart.Axis.Z2.Labels.Visible = False
        Me.PrecisionChart.Axis.Z2.LineThickness = 1
        Me.PrecisionChart.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.PrecisionChart.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Z2.MajorGridLines.Visible = True
        Me.PrecisionChart.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.PrecisionChart.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.PrecisionChart.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.DotFine
        Me.PrecisionChart.Axis.Z2.MinorGridLines.Visible = False
        Me.PrecisionChart.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.PrecisionChart.Axis.Z2.Visible = False
        resources.ApplyResources(Me.PrecisionChart, "PrecisionChart")
        Me.PrecisionChart.ColorModel.AlphaLevel = CType(150, Byte)
        Me.PrecisionChart.ColorModel.ColorBegin = System.Drawing.Color.Pink
        Me.PrecisionChart.ColorModel.ColorEnd = System.Drawing.Color.DarkRed
        Me.PrecisionChart.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomSkinSeriesColor
        Me.PrecisionChart.Effects.Effects.Add(GradientEffect1)
        LineAppearance1.IconAppearance.Icon = Infragistics.UltraChart.Shared.Styles.SymbolIcon.Triangle
        LineAppearance1.IconAppearance.IconSize = Infragistics.UltraChart.Shared.Styles.SymbolIconSize.Medium
        PaintElement2.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        LineAppearance1.IconAppearance.PE = PaintElement2
        LineAppearance1.Key = "line main"
        LineAppearance1.Thickness = 3
        PaintElement3.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        LineAppearance2.IconAppearance.PE = PaintElement3
        LineAppearance2.Key = "line max"
        LineAppearance2.LineStyle.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        PaintElement4.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        LineAppearance3.IconAppearance.PE = PaintElement4
        LineAppearance3.Key = "line min"
        LineAppearance3.LineStyle.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        LineChartAppearance1.LineAppearances.Add(LineAppearance1)
        LineChartAppearance1.LineAppearances.Add(LineAppearance2)
        LineChartAppearance1.LineAppearances.Add(LineAppearance3)
        LineChartAppearance1.MidPointAnchors = False
        LineChartAppearance1.NullHandling = Infragistics.UltraChart.Shared.Styles.NullHandling.Zero
        LineChartAppearance1.Thickness = 0
        Me.PrecisionChart.LineChart = LineChartAppearance1
        Me.PrecisionChart.Name = "PrecisionChart"
        Me.PrecisionChart.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.PrecisionChart.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        '
        'frmAutoOpt
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PrecisionChart)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnAdvanced)
        Me.Controls.Add(Me.CscErrorMatrix1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.lblStartPrecision)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblMaxPrecision)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoOpt"
        Me.ShowInTaskbar = False
        CType(Me.CscErrorMatrix1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrecisionChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents btnAdvanced As Infragistics.Win.Misc.UltraButton
	Public WithEvents CscErrorMatrix1 As Galtarix.Cascade.Stat.AxCscErrorMatrix
    Public WithEvents Frame1 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents btnClose As Infragistics.Win.Misc.UltraButton
	Public WithEvents btnStop As Infragistics.Win.Misc.UltraButton
    Public WithEvents btnStart As Infragistics.Win.Misc.UltraButton
    Public WithEvents lblStartPrecision As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblMaxPrecision As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Public WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Private WithEvents PrecisionChart As Infragistics.Win.UltraWinChart.UltraChart
    Friend WithEvents lbDocSet As System.Windows.Forms.Label
    Friend WithEvents lbSubSet As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
