<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlResultMatrixControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Public WithEvents lblIncorrectDocs As System.Windows.Forms.Label
    Public WithEvents lblDocCount As System.Windows.Forms.Label
    Public WithEvents lblCorrectDocs As System.Windows.Forms.Label
    Public WithEvents lblRejectedDocs As System.Windows.Forms.Label
    Friend WithEvents utmResultMatrix As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ctlResultMatrixControl_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _ctlResultMatrixControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlResultMatrixControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlResultMatrixControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ctlResultMatrixControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Public WithEvents lblMinConfidence As System.Windows.Forms.Label
    Public WithEvents lblMinDistance As System.Windows.Forms.Label
    Public WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents grpProjectStatistics As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents grpDocumentEvaluation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbMinConfidence As Galtarix.Shared.TrackBar
    Friend WithEvents tbMinDistance As Galtarix.Shared.TrackBar
    Public WithEvents lblIncorrect As System.Windows.Forms.Label
    Public WithEvents lblCorrect As System.Windows.Forms.Label
    Public WithEvents lblMean As System.Windows.Forms.Label
    Public WithEvents lblRecallVal As System.Windows.Forms.Label
    Public WithEvents lblRecall As System.Windows.Forms.Label
    Public WithEvents lblPrecisionVal As System.Windows.Forms.Label
    Public WithEvents lblPrecision As System.Windows.Forms.Label
    Public WithEvents lblRejected As System.Windows.Forms.Label
    Friend WithEvents txtMinConfidence As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMinDistance As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblMeanVal As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Main Result Matrix")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CalculateTestSet")
        Dim ComboBoxTool3 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("ViewCombo")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CalculateTrainingSet")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Statistics")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassExceptions")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveBenchmark")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CompareBenchmarks")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CalculateTestSet")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CalcTestSetWithHierarchicalRules")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CalcTestSetIgnoringHierarchicalRules")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CalcTestSetWithHierarchicalRules")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CalcTestSetIgnoringHierarchicalRules")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Statistics")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("ViewCombo")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveBenchmark")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClassExceptions")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CompareBenchmarks")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompareReferenceBenchmarks")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompareTrainingBenchmarks")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompareReferenceBenchmarks")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompareTrainingBenchmarks")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CalculateTrainingSet")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlResultMatrixControl))
        Me.lblZoom = New System.Windows.Forms.Label
        Me.lblMinConfidence = New System.Windows.Forms.Label
        Me.lblMinDistance = New System.Windows.Forms.Label
        Me.tbMinConfidence = New Galtarix.Shared.TrackBar
        Me.tbMinDistance = New Galtarix.Shared.TrackBar
        Me.txtMinConfidence = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMinDistance = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblIncorrect = New System.Windows.Forms.Label
        Me.lblCount = New System.Windows.Forms.Label
        Me.lblCorrect = New System.Windows.Forms.Label
        Me.lblMean = New System.Windows.Forms.Label
        Me.lblIncorrectDocs = New System.Windows.Forms.Label
        Me.lblDocCount = New System.Windows.Forms.Label
        Me.lblCorrectDocs = New System.Windows.Forms.Label
        Me.lblRecallVal = New System.Windows.Forms.Label
        Me.lblRecall = New System.Windows.Forms.Label
        Me.lblPrecisionVal = New System.Windows.Forms.Label
        Me.lblPrecision = New System.Windows.Forms.Label
        Me.lblRejectedDocs = New System.Windows.Forms.Label
        Me.lblRejected = New System.Windows.Forms.Label
        Me.ctlResultMatrixControl_Fill_Panel = New System.Windows.Forms.Panel
        Me.grpProjectStatistics = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblMeanVal = New System.Windows.Forms.Label
        Me.grpDocumentEvaluation = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblExceptions = New System.Windows.Forms.Label
        Me.lblExceptionDocs = New System.Windows.Forms.Label
        Me.tbZoom = New Galtarix.Shared.TrackBar
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmResultMatrix = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtMinConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlResultMatrixControl_Fill_Panel.SuspendLayout()
        CType(Me.grpProjectStatistics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProjectStatistics.SuspendLayout()
        CType(Me.grpDocumentEvaluation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDocumentEvaluation.SuspendLayout()
        CType(Me.utmResultMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblZoom
        '
        Me.lblZoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZoom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblZoom, "lblZoom")
        Me.lblZoom.Name = "lblZoom"
        '
        'lblMinConfidence
        '
        Me.lblMinConfidence.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMinConfidence.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMinConfidence, "lblMinConfidence")
        Me.lblMinConfidence.Name = "lblMinConfidence"
        '
        'lblMinDistance
        '
        Me.lblMinDistance.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMinDistance.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMinDistance, "lblMinDistance")
        Me.lblMinDistance.Name = "lblMinDistance"
        '
        'tbMinConfidence
        '
        Me.tbMinConfidence.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinConfidence, "tbMinConfidence")
        Me.tbMinConfidence.LargeChange = 10
        Me.tbMinConfidence.Maximum = 100
        Me.tbMinConfidence.Name = "tbMinConfidence"
        Me.tbMinConfidence.TickFrequency = 10
        '
        'tbMinDistance
        '
        Me.tbMinDistance.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbMinDistance, "tbMinDistance")
        Me.tbMinDistance.LargeChange = 10
        Me.tbMinDistance.Maximum = 100
        Me.tbMinDistance.Name = "tbMinDistance"
        Me.tbMinDistance.TickFrequency = 10
        '
        'txtMinConfidence
        '
        resources.ApplyResources(Me.txtMinConfidence, "txtMinConfidence")
        Me.txtMinConfidence.Name = "txtMinConfidence"
        '
        'txtMinDistance
        '
        resources.ApplyResources(Me.txtMinDistance, "txtMinDistance")
        Me.txtMinDistance.Name = "txtMinDistance"
        '
        'lblIncorrect
        '
        Me.lblIncorrect.BackColor = System.Drawing.Color.Transparent
        Me.lblIncorrect.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIncorrect.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblIncorrect, "lblIncorrect")
        Me.lblIncorrect.Name = "lblIncorrect"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCount.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblCount, "lblCount")
        Me.lblCount.Name = "lblCount"
        '
        'lblCorrect
        '
        Me.lblCorrect.BackColor = System.Drawing.Color.Transparent
        Me.lblCorrect.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCorrect.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblCorrect, "lblCorrect")
        Me.lblCorrect.Name = "lblCorrect"
        '
        'lblMean
        '
        Me.lblMean.BackColor = System.Drawing.Color.Transparent
        Me.lblMean.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMean.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMean, "lblMean")
        Me.lblMean.Name = "lblMean"
        '
        'lblIncorrectDocs
        '
        Me.lblIncorrectDocs.BackColor = System.Drawing.Color.Transparent
        Me.lblIncorrectDocs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIncorrectDocs.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblIncorrectDocs, "lblIncorrectDocs")
        Me.lblIncorrectDocs.Name = "lblIncorrectDocs"
        '
        'lblDocCount
        '
        Me.lblDocCount.BackColor = System.Drawing.Color.Transparent
        Me.lblDocCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDocCount.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDocCount, "lblDocCount")
        Me.lblDocCount.Name = "lblDocCount"
        '
        'lblCorrectDocs
        '
        Me.lblCorrectDocs.BackColor = System.Drawing.Color.Transparent
        Me.lblCorrectDocs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCorrectDocs.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblCorrectDocs, "lblCorrectDocs")
        Me.lblCorrectDocs.Name = "lblCorrectDocs"
        '
        'lblRecallVal
        '
        Me.lblRecallVal.BackColor = System.Drawing.Color.Transparent
        Me.lblRecallVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecallVal.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRecallVal, "lblRecallVal")
        Me.lblRecallVal.Name = "lblRecallVal"
        '
        'lblRecall
        '
        Me.lblRecall.BackColor = System.Drawing.Color.Transparent
        Me.lblRecall.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecall.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRecall, "lblRecall")
        Me.lblRecall.Name = "lblRecall"
        '
        'lblPrecisionVal
        '
        Me.lblPrecisionVal.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecisionVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrecisionVal.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblPrecisionVal, "lblPrecisionVal")
        Me.lblPrecisionVal.Name = "lblPrecisionVal"
        '
        'lblPrecision
        '
        Me.lblPrecision.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecision.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrecision.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblPrecision, "lblPrecision")
        Me.lblPrecision.Name = "lblPrecision"
        '
        'lblRejectedDocs
        '
        Me.lblRejectedDocs.BackColor = System.Drawing.Color.Transparent
        Me.lblRejectedDocs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRejectedDocs.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRejectedDocs, "lblRejectedDocs")
        Me.lblRejectedDocs.Name = "lblRejectedDocs"
        '
        'lblRejected
        '
        Me.lblRejected.BackColor = System.Drawing.Color.Transparent
        Me.lblRejected.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRejected.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRejected, "lblRejected")
        Me.lblRejected.Name = "lblRejected"
        '
        'ctlResultMatrixControl_Fill_Panel
        '
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.grpProjectStatistics)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.grpDocumentEvaluation)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.txtMinDistance)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.txtMinConfidence)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.tbZoom)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.tbMinDistance)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.tbMinConfidence)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.lblZoom)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.lblMinConfidence)
        Me.ctlResultMatrixControl_Fill_Panel.Controls.Add(Me.lblMinDistance)
        Me.ctlResultMatrixControl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ctlResultMatrixControl_Fill_Panel, "ctlResultMatrixControl_Fill_Panel")
        Me.ctlResultMatrixControl_Fill_Panel.Name = "ctlResultMatrixControl_Fill_Panel"
        '
        'grpProjectStatistics
        '
        Me.grpProjectStatistics.Controls.Add(Me.lblMeanVal)
        Me.grpProjectStatistics.Controls.Add(Me.lblPrecision)
        Me.grpProjectStatistics.Controls.Add(Me.lblPrecisionVal)
        Me.grpProjectStatistics.Controls.Add(Me.lblRecall)
        Me.grpProjectStatistics.Controls.Add(Me.lblRecallVal)
        Me.grpProjectStatistics.Controls.Add(Me.lblMean)
        resources.ApplyResources(Me.grpProjectStatistics, "grpProjectStatistics")
        Me.grpProjectStatistics.Name = "grpProjectStatistics"
        Me.grpProjectStatistics.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'lblMeanVal
        '
        Me.lblMeanVal.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMeanVal, "lblMeanVal")
        Me.lblMeanVal.Name = "lblMeanVal"
        '
        'grpDocumentEvaluation
        '
        Me.grpDocumentEvaluation.Controls.Add(Me.lblExceptions)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblExceptionDocs)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblCount)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblIncorrect)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblRejected)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblRejectedDocs)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblCorrectDocs)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblDocCount)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblIncorrectDocs)
        Me.grpDocumentEvaluation.Controls.Add(Me.lblCorrect)
        resources.ApplyResources(Me.grpDocumentEvaluation, "grpDocumentEvaluation")
        Me.grpDocumentEvaluation.Name = "grpDocumentEvaluation"
        Me.grpDocumentEvaluation.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'lblExceptions
        '
        Me.lblExceptions.BackColor = System.Drawing.Color.Transparent
        Me.lblExceptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExceptions.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblExceptions, "lblExceptions")
        Me.lblExceptions.Name = "lblExceptions"
        '
        'lblExceptionDocs
        '
        Me.lblExceptionDocs.BackColor = System.Drawing.Color.Transparent
        Me.lblExceptionDocs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExceptionDocs.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblExceptionDocs, "lblExceptionDocs")
        Me.lblExceptionDocs.Name = "lblExceptionDocs"
        '
        'tbZoom
        '
        Me.tbZoom.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tbZoom, "tbZoom")
        Me.tbZoom.LargeChange = 50
        Me.tbZoom.Maximum = 1000
        Me.tbZoom.Minimum = 1
        Me.tbZoom.Name = "tbZoom"
        Me.tbZoom.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbZoom.TickFrequency = 100
        Me.tbZoom.Value = 1
        '
        '_ctlResultMatrixControl_Toolbars_Dock_Area_Left
        '
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left, "_ctlResultMatrixControl_Toolbars_Dock_Area_Left")
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left.Name = "_ctlResultMatrixControl_Toolbars_Dock_Area_Left"
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmResultMatrix
        '
        'utmResultMatrix
        '
        Me.utmResultMatrix.DesignerFlags = 1
        Me.utmResultMatrix.DockWithinContainer = Me
        Me.utmResultMatrix.ShowFullMenusDelay = 500
        Me.utmResultMatrix.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(254, 226)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(699, 48)
        PopupMenuTool4.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(PopupMenuTool4.SharedProps, "PopupMenuTool4.SharedProps")
        PopupMenuTool4.ForceApplyResources = "SharedProps"
        ComboBoxTool3.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ComboBoxTool3.SharedProps, "ComboBoxTool3.SharedProps")
        ComboBoxTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool5.SharedProps, "ButtonTool5.SharedProps")
        ButtonTool5.ForceApplyResources = "SharedProps"
        ButtonTool14.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool14.SharedProps, "ButtonTool14.SharedProps")
        ButtonTool14.ForceApplyResources = "SharedProps"
        ButtonTool8.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool8.SharedProps, "ButtonTool8.SharedProps")
        ButtonTool8.ForceApplyResources = "SharedProps"
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        resources.ApplyResources(ButtonTool3.SharedProps, "ButtonTool3.SharedProps")
        ButtonTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(PopupMenuTool5.SharedProps, "PopupMenuTool5.SharedProps")
        PopupMenuTool5.ForceApplyResources = "SharedProps"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool4, ComboBoxTool3, ButtonTool5, ButtonTool14, ButtonTool8, ButtonTool3, PopupMenuTool5})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Rounded3
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Office2007
        resources.ApplyResources(UltraToolbar1, "UltraToolbar1")
        Me.utmResultMatrix.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        PopupMenuTool3.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.None
        PopupMenuTool3.InstanceProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        PopupMenuTool3.SharedProps.AppearancesSmall.Appearance = Appearance14
        resources.ApplyResources(PopupMenuTool3.SharedProps, "PopupMenuTool3.SharedProps")
        PopupMenuTool3.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        resources.ApplyResources(ButtonTool11.SharedProps, "ButtonTool11.SharedProps")
        ButtonTool11.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool12.SharedProps, "ButtonTool12.SharedProps")
        ButtonTool12.ForceApplyResources = "SharedProps"
        PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12})
        PopupMenuTool3.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool1.SharedProps, "ButtonTool1.SharedProps")
        ButtonTool1.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool1.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool2.SharedProps, "ButtonTool2.SharedProps")
        ButtonTool2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ButtonTool2.ForceApplyResources = "SharedProps"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        resources.ApplyResources(Appearance16.FontData, "Appearance16.FontData")
        resources.ApplyResources(Appearance16, "Appearance16")
        Appearance16.ForceApplyResources = "FontData|"
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance16
        resources.ApplyResources(ButtonTool10.SharedProps, "ButtonTool10.SharedProps")
        ButtonTool10.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ComboBoxTool1.SharedProps, "ComboBoxTool1.SharedProps")
        ComboBoxTool1.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ComboBoxTool1.ValueList = ValueList1
        ComboBoxTool1.VerticalDisplayStyle = Infragistics.Win.UltraWinToolbars.VerticalDisplayStyle.TextOnly
        ComboBoxTool1.ForceApplyResources = "SharedProps"
        Appearance11.Image = My.Resources.Resources.Save_256_16
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        ButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance11
        resources.ApplyResources(ButtonTool4.SharedProps, "ButtonTool4.SharedProps")
        ButtonTool4.ForceApplyResources = "SharedProps"
        Appearance13.Image = My.Resources.Resources.BenchmarkExeptions
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "FontData|"
        ButtonTool7.SharedProps.AppearancesSmall.Appearance = Appearance13
        resources.ApplyResources(ButtonTool7.SharedProps, "ButtonTool7.SharedProps")
        ButtonTool7.ForceApplyResources = "SharedProps"
        Appearance18.Image = My.Resources.Resources.CompareBenchmark
        resources.ApplyResources(Appearance18.FontData, "Appearance18.FontData")
        resources.ApplyResources(Appearance18, "Appearance18")
        Appearance18.ForceApplyResources = "FontData|"
        PopupMenuTool6.SharedProps.AppearancesSmall.Appearance = Appearance18
        resources.ApplyResources(PopupMenuTool6.SharedProps, "PopupMenuTool6.SharedProps")
        PopupMenuTool6.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        resources.ApplyResources(ButtonTool17.SharedProps, "ButtonTool17.SharedProps")
        ButtonTool17.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool18.SharedProps, "ButtonTool18.SharedProps")
        ButtonTool18.ForceApplyResources = "SharedProps"
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool18})
        PopupMenuTool6.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool15.SharedProps, "ButtonTool15.SharedProps")
        ButtonTool15.ForceApplyResources = "SharedProps"
        resources.ApplyResources(ButtonTool16.SharedProps, "ButtonTool16.SharedProps")
        ButtonTool16.ForceApplyResources = "SharedProps"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        ButtonTool6.SharedProps.AppearancesSmall.Appearance = Appearance12
        resources.ApplyResources(ButtonTool6.SharedProps, "ButtonTool6.SharedProps")
        ButtonTool6.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool6.ForceApplyResources = "SharedProps"
        Me.utmResultMatrix.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool3, ButtonTool1, ButtonTool2, ButtonTool10, ComboBoxTool1, ButtonTool4, ButtonTool7, PopupMenuTool6, ButtonTool15, ButtonTool16, ButtonTool6})
        '
        '_ctlResultMatrixControl_Toolbars_Dock_Area_Right
        '
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right, "_ctlResultMatrixControl_Toolbars_Dock_Area_Right")
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right.Name = "_ctlResultMatrixControl_Toolbars_Dock_Area_Right"
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmResultMatrix
        '
        '_ctlResultMatrixControl_Toolbars_Dock_Area_Top
        '
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top, "_ctlResultMatrixControl_Toolbars_Dock_Area_Top")
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top.Name = "_ctlResultMatrixControl_Toolbars_Dock_Area_Top"
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmResultMatrix
        '
        '_ctlResultMatrixControl_Toolbars_Dock_Area_Bottom
        '
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom, "_ctlResultMatrixControl_Toolbars_Dock_Area_Bottom")
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom.Name = "_ctlResultMatrixControl_Toolbars_Dock_Area_Bottom"
        Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmResultMatrix
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'ctlResultMatrixControl
        '
        Me.Controls.Add(Me.ctlResultMatrixControl_Fill_Panel)
        Me.Controls.Add(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._ctlResultMatrixControl_Toolbars_Dock_Area_Bottom)
        Me.Name = "ctlResultMatrixControl"
        resources.ApplyResources(Me, "$this")
        CType(Me.txtMinConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlResultMatrixControl_Fill_Panel.ResumeLayout(False)
        Me.ctlResultMatrixControl_Fill_Panel.PerformLayout()
        CType(Me.grpProjectStatistics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProjectStatistics.ResumeLayout(False)
        CType(Me.grpDocumentEvaluation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDocumentEvaluation.ResumeLayout(False)
        CType(Me.utmResultMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbZoom As Galtarix.Shared.TrackBar
    Public WithEvents lblExceptions As System.Windows.Forms.Label
    Public WithEvents lblExceptionDocs As System.Windows.Forms.Label
End Class
