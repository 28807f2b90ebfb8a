' Hosts a classification result matrix with trackbars and text boxes for minimum confidence,
' minimum distance and zoom, labels for its statistics, and a toolbar for calculating reference or
' training set results, saving and comparing benchmarks and editing class exceptions. Clear resets
' everything and sets the percent divisor, UpdateViews fills the view combo with learnset-capable
' views, and Initialize binds a calculated matrix and turns the change handlers on by clearing
' m_bDuringLoad. The threshold handlers translate percent values into fractional absolute and
' relative thresholds on the matrix, then refresh the statistic labels. The calculation mode and
' three benchmark folder paths, all derived from the project file's directory, decide which save
' and compare tools are enabled.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat

Public Class ctlResultMatrixControl

#Region "Member variables and Enumerations"
    Private m_bEvalTxtMinConfidence_TextChangedEvent As Boolean = True
    Private m_oProject As CscProject
    Private m_oRootDoc As CscDocNode
    ''' <summary>
    ''' Divisor that turns the 0 to 100 trackbar values into the fractions the matrix expects; it is
    ''' set to 100 only in Clear, so Clear has to run before any threshold handler divides by it.
    ''' </summary>
    Private m_Divide As Double
    Private WithEvents m_ResultMatrix As AxCscErrorMatrix
    ''' <summary>
    ''' While True, the trackbar and text box change handlers return early, so programmatic value
    ''' changes during resets and nested updates don't recompute thresholds.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlResultMatrixControl_lng", GetType(frmMain).Module.Assembly)
    Private m_ViewOptions As Collection
    ''' <summary>
    ''' Maps a position in the view combo to the project's 1-based view index, because views that
    ''' don't support a learnset are left out of the combo.
    ''' </summary>
    Private m_ViewMapping As List(Of Integer)
    ''' <summary>
    ''' Minimum confidence in percent, 0 to 100.
    ''' </summary>
    Private m_MinConf As Double
    ''' <summary>
    ''' Minimum distance in percent, kept between 0 and m_MinConf; tbMinDistance shows m_MinConf
    ''' minus this value rather than the distance itself.
    ''' </summary>
    Private m_MinDist As Double

    'number of calculation mode
    Private Enum CalculationMode
        None = 1
        Reference = 2
        Training = 3
    End Enum

    'keeps the current path for training bechmarks
    Private m_BenchmarksCompareTrainingPath As String = String.Empty

    'keeps the current path for reference test set benchmarks
    Private m_BenchmarksCompareReferencePath As String = String.Empty

    'keeps the path for testtraining bechmarks
    Private m_BenchmarksSavePath As String = String.Empty

    'current calculation mode
    Private m_currentCalculationMode As CalculationMode = CalculationMode.None

    ''' <summary>
    ''' Source class id of the matrix box whose tooltip is shown, or -1 when the mouse is outside
    ''' any box.
    ''' </summary>
    Private m_CurrentBoxSrcClsID As Integer = -1

#End Region

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Methods"
    ''' <summary>
    ''' clears the controls of this view
    ''' </summary>
    Public Sub Clear()
        Dim oNumberFormatProvider As System.Globalization.NumberFormatInfo
        oNumberFormatProvider = New System.Globalization.CultureInfo("en-US", False).NumberFormat
        ' Suppresses the change handlers while ClearCalculation resets trackbars and texts;
        ' Initialize clears it again.
        m_bDuringLoad = True
        m_Divide = 100

        Me.m_oProject = Nothing
        Me.m_oRootDoc = Nothing
        Me.m_ResultMatrix = Nothing

        'reset all paths
        m_BenchmarksCompareTrainingPath = String.Empty
        m_BenchmarksCompareReferencePath = String.Empty
        m_BenchmarksSavePath = String.Empty
        m_currentCalculationMode = CalculationMode.None
        ' Runs after the paths and mode are cleared, so the trackbars, labels and benchmark tools
        ' all return to their idle state.
        ClearCalculation()

        'reset size
        tbZoom.Height = 141
        tbZoom.Width = 45

    End Sub

    Private Sub ClearCalculation()
        ResetSettings()
        ' ResetSettings has just set both trackbars to 0, so both boxes show "0".
        txtMinConfidence.Text = tbMinConfidence.Value.ToString("0")
        txtMinDistance.Text = tbMinDistance.Value.ToString("0")
        lblDocCount.Text = CStr(0)
        lblCorrectDocs.Text = CStr(0)
        lblIncorrectDocs.Text = CStr(0)
        lblRejectedDocs.Text = CStr(0)
        lblExceptionDocs.Text = CStr(0)
        ' The percent format multiplies by 100, so a zero value shows as "0.0 %".
        lblMeanVal.Text = (0).ToString("0.0 %")
        lblRecallVal.Text = (0).ToString("0.0 %")
        lblPrecisionVal.Text = (0).ToString("0.0 %")

        'disable trackbars
        EnableMinConfidence(False)
        EnableMinDistance(False)
        EnableZoom(False)

        ' Statistics stays disabled until Initialize binds a matrix.
        utmResultMatrix.Tools.Item("Statistics").SharedProps.Enabled = False

        'disable benchmark buttons
        utmResultMatrix.Tools.Item("SaveBenchmark").SharedProps.Enabled = False
        utmResultMatrix.Tools.Item("CompareReferenceBenchmarks").SharedProps.Enabled = False
        utmResultMatrix.Tools.Item("CompareTrainingBenchmarks").SharedProps.Enabled = False
        utmResultMatrix.Tools.Item("CompareBenchmarks").SharedProps.Enabled = False

    End Sub

    ''' <summary>
    ''' Stores the view options and project, then rebuilds the view combo with only the views whose
    ''' options allow a learnset. m_ViewOptions and Views are read with the same 1-based index, so
    ''' they must line up. Example: with three views where only 1 and 3 support a learnset, the
    ''' combo holds two entries with data values 1 and 3 and m_ViewMapping becomes {1, 3}.
    ''' </summary>
    Public Sub UpdateViews(ByVal oProject As CscProject, ByVal ViewOptions As Collection)
        Dim ComboList As Infragistics.Win.UltraWinToolbars.ComboBoxTool
        Dim i As Integer
        Dim iViewCount As Integer
        Dim sViewName As String
        Dim sViewType As String
        Dim oOptions As clsViewOptions

        m_ViewOptions = ViewOptions
        m_oProject = oProject

        iViewCount = m_oProject.Views.Count
        ComboList = DirectCast(Me.utmResultMatrix.Tools("ViewCombo"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)

        ComboList.ValueList.ValueListItems.Clear()
        m_ViewMapping = New List(Of Integer)(iViewCount)

        For i = 1 To iViewCount
            oOptions = DirectCast(m_ViewOptions.Item(i), clsViewOptions)
            If oOptions.bSupportLearnset Then
                sViewName = m_oProject.Views.Item(i).Name
                sViewType = m_oProject.Views.Item(i).TypeDisplayName
                ComboList.ValueList.ValueListItems.Add(i, String.Format("{0} - {1}", sViewType, sViewName))
                m_ViewMapping.Add(i)
            End If
        Next

        ' With at least one view listed, the first is selected and the training path and tool
        ' states are derived for it; with none, training calculation can't be started.
        If ComboList.ValueList.ValueListItems.Count > 0 Then
            ComboList.SelectedIndex = 0
            utmResultMatrix.Tools.Item("CalculateTrainingSet").SharedProps.Enabled = True

            'evaluate view for benchmark path
            SetTrainingSetBenchmarksPath(m_BenchmarksCompareTrainingPath)
            SetCompareTrainingButtonStatus()
            SetCompareButtonStatus()
            SetSaveButtonStatus()
        Else
            utmResultMatrix.Tools.Item("CalculateTrainingSet").SharedProps.Enabled = False
        End If

    End Sub

    Public Sub Initialize(ByVal RootDoc As CscDocNode, ByVal Proj As CscProject, ByRef ResMatrix As AxCscErrorMatrix, ByVal SpeedPerDoc As Single)
        Me.m_oProject = Proj
        Me.m_oRootDoc = RootDoc
        Me.m_ResultMatrix = ResMatrix
        ' When added to the user control, the AxError Matrix set the DisplayStatisticalValue property always
        ' to true. This might lead to an unnecessary calculation which is not seen duiring debugging and
        ' which leads to sub-second real time differences.
        m_ResultMatrix.DisplayStatisticValues = False
        ' Confidence and distance controls stay disabled when the matrix uses hierarchical
        ' classification; zoom is enabled either way.
        EnableMinConfidence(Not ResMatrix.UseHierarchicalClassification)
        EnableMinDistance(Not ResMatrix.UseHierarchicalClassification)
        EnableZoom(True)
        ' Handlers respond to user changes from here on; RefreshStatisticValues relies on
        ' m_ResultMatrix having been set just above.
        m_bDuringLoad = False
        RefreshStatisticValues()

        utmResultMatrix.Tools.Item("Statistics").SharedProps.Enabled = True
        SetSaveButtonStatus()
    End Sub

    ''' <summary>
    ''' gets the selected view index
    ''' </summary>
    ''' <returns>returns the selected view index or 0 if no view is selected</returns>
    Public Function GetSelectedViewIndex() As Integer
        Dim ComboList As Infragistics.Win.UltraWinToolbars.ComboBoxTool

        ComboList = DirectCast(Me.utmResultMatrix.Tools("ViewCombo"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
        ' Translates the combo position through m_ViewMapping, so the result is the project's
        ' 1-based view index, not the combo position.
        If ComboList.SelectedIndex >= 0 Then
            Return m_ViewMapping.Item(ComboList.SelectedIndex)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' localizes the toolbar
    ''' </summary>
    Private Sub LocalizeToolbar()

        ' Captions come from the control's resource file by key; this runs once from the Load
        ' handler.
        utmResultMatrix.Tools("CalculateTestSet").SharedProps.Caption = m_oResMgr.GetString("TOOL_CalculateReferenceSet")
        utmResultMatrix.Tools("CalculateTrainingSet").SharedProps.Caption = m_oResMgr.GetString("TOOL_CalculateTrainingSet")
        utmResultMatrix.Tools("CalcTestSetWithHierarchicalRules").SharedProps.Caption = m_oResMgr.GetString("TOOL_WithHierarchicalRules")
        utmResultMatrix.Tools("CalcTestSetIgnoringHierarchicalRules").SharedProps.Caption = m_oResMgr.GetString("TOOL_IgnoringHierarchicalRules")
        utmResultMatrix.Tools("Statistics").SharedProps.Caption = m_oResMgr.GetString("TOOL_Statistics")
        utmResultMatrix.Tools("ViewCombo").SharedProps.Caption = m_oResMgr.GetString("TOOL_ViewSelection")
        utmResultMatrix.Tools("SaveBenchmark").SharedProps.Caption = m_oResMgr.GetString("TOOL_SaveBenchmark")
        utmResultMatrix.Tools("CompareBenchmarks").SharedProps.Caption = m_oResMgr.GetString("TOOL_CompareBenchmarks")
        utmResultMatrix.Tools("CompareReferenceBenchmarks").SharedProps.Caption = m_oResMgr.GetString("TOOL_CompareReferenceBenchmarks")
        utmResultMatrix.Tools("CompareTrainingBenchmarks").SharedProps.Caption = m_oResMgr.GetString("TOOL_CompareTrainingBenchmarks")
        utmResultMatrix.Tools("ClassExceptions").SharedProps.Caption = m_oResMgr.GetString("TOOL_ClassExceptions")

        ' Enable automatic locale-specific access keys
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmResultMatrix, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub
#End Region

#Region "Event Handlers"

#Region "Form Events"

    Private Sub ctlResultMatrixControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LocalizeToolbar()
    End Sub
#End Region

#Region "Code"

    ''' <summary>
    ''' Resetting the cached id makes the next MouseOverBox rebuild its tooltip even for the same
    ''' source class.
    ''' </summary>
    Private Sub m_ResultMatrix_MouseOutOfBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ResultMatrix.MouseOutOfBox
        Me.ToolTip1.SetToolTip(Me.m_ResultMatrix, "")
        m_CurrentBoxSrcClsID = -1
    End Sub

    ''' <summary>
    ''' Builds a tooltip for the hovered box: how many documents of which source class were
    ''' classified into which class, plus any exception or default-class note. Id 0 stands for
    ''' unknown documents on the source side and for not classified on the target side.
    ''' </summary>
    Private Sub m_ResultMatrix_MouseOverBox(ByVal sender As Object, ByVal e As Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOverBoxEvent) Handles m_ResultMatrix.MouseOverBox
        Dim oExc As CscResultMatrixException = Nothing
        ' The tooltip is rebuilt only when the source class id changes; moving between boxes of
        ' the same source class keeps the current text.
        If m_CurrentBoxSrcClsID = e.srcClassId Then Return
        m_CurrentBoxSrcClsID = e.srcClassId
        Dim sFormat As String
        Dim sMessage As String
        If (e.srcClassId = 0) Then
            sFormat = m_oResMgr.GetString("N Unknwon documents")
            sMessage = String.Format(sFormat, e.docCount)
        Else
            sFormat = m_oResMgr.GetString("N docs from class M")
            sMessage = String.Format(sFormat, e.docCount.ToString(), Me.m_oProject.ClassByID(e.srcClassId).Name)
        End If

        If e.clsClassId = 0 Then
            sMessage = sMessage & " " & m_oResMgr.GetString("not classified")
        Else
            sFormat = m_oResMgr.GetString("Classified into")
            sMessage = sMessage & " " & String.Format(sFormat, Me.m_oProject.ClassByID(e.clsClassId).Name)
            ' Exceptions are looked up by (classified class, source class); a hit adds whether an
            ' exception is applied and its comment, if any.
            oExc = Me.m_oProject.ResultMatrixExceptions.Item(e.clsClassId, e.srcClassId)
            If oExc IsNot Nothing Then
                If oExc.ExceptionStatus <> CscResultMatrixExceptionStatus.CscResultMatrixExceptionNone Then
                    sMessage = sMessage & vbCrLf & m_oResMgr.GetString("ExceptionApplied")
                End If
                If oExc.Comment.Length > 0 Then
                    sMessage = sMessage & " (" & oExc.Comment & ")"
                End If
            Else
                ' The default-class note appears only when no exception entry exists for the box
                ' and the project has a default class id above 0 equal to the target class.
                If Me.m_oProject.DefaultClassId > 0 AndAlso e.clsClassId > 0 AndAlso e.clsClassId.Equals(Me.m_oProject.DefaultClassId) Then
                    sMessage = sMessage & vbCrLf & m_oResMgr.GetString("ClassifiedAsDefaultClass")
                End If
            End If
        End If
        Me.ToolTip1.SetToolTip(Me.m_ResultMatrix, sMessage)
    End Sub

    ''' <summary>
    ''' Applies a new minimum confidence: clamps the distance to it, moves the distance trackbar so
    ''' it still encodes the same distance, and sets both matrix thresholds. Example: confidence 80
    ''' and distance 20 put tbMinDistance at 60, giving an absolute threshold of 0.8 and a relative
    ''' one of (80 - 60) / 100 = 0.2.
    ''' </summary>
    Private Sub tbMinConfidence_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConfidence.ValueChanged
        If m_bDuringLoad = True Then
            Exit Sub
        End If
        m_MinConf = tbMinConfidence.Value
        ' Lowering confidence below the current distance pulls the distance down with it, e.g.
        ' confidence 10 with distance 30 leaves distance 10 and tbMinDistance at 0.
        If (m_MinDist > m_MinConf) Then
            m_MinDist = m_MinConf
        End If
        m_bEvalTxtMinConfidence_TextChangedEvent = False
        txtMinConfidence.Text = tbMinConfidence.Value.ToString()
        m_bEvalTxtMinConfidence_TextChangedEvent = True
        ' Changing this value raises tbMinDistance_ValueChanged, which recomputes m_MinDist from
        ' the same difference and so leaves it unchanged.
        tbMinDistance.Value = CInt(m_MinConf - m_MinDist)
        txtMinDistance.Text = m_MinDist.ToString()
        Dim dAbsoluteThreshold As Double
        Dim dRelativeThreshold As Double
        dAbsoluteThreshold = (tbMinConfidence.Value / m_Divide)
        m_ResultMatrix.AbsoluteThreshold = dAbsoluteThreshold
        ' Since tbMinDistance holds confidence minus distance, this equals m_MinDist / 100; it is
        ' only written when it differs from the value the matrix already has.
        dRelativeThreshold = ((tbMinConfidence.Value - tbMinDistance.Value) / m_Divide)
        If m_ResultMatrix.RelativeThreshold <> dRelativeThreshold Then
            m_ResultMatrix.RelativeThreshold = dRelativeThreshold
        End If
        RefreshStatisticValues()
    End Sub

    Private Sub tbMinConfidence_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConfidence.Scroll

    End Sub

    ''' <summary>
    ''' Reads the distance back from the trackbar as confidence minus trackbar value and clamps it
    ''' to 0..m_MinConf. The guard flag is raised for the duration so writing tbMinDistance.Value or
    ''' the text box here doesn't re-enter the handlers.
    ''' </summary>
    Private Sub tbMinDistance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinDistance.ValueChanged
        If m_bDuringLoad = True Then
            Exit Sub
        End If
        m_bDuringLoad = True
        Dim dRelativeThreshold As Double
        Dim bCorrect As Boolean = False
        m_MinDist = m_MinConf - tbMinDistance.Value
        ' Example: confidence 50 with the trackbar moved to 70 gives -20, so the distance becomes
        ' 0 and the trackbar is put back to 50.
        If m_MinDist < 0 Then
            bCorrect = True
            m_MinDist = 0
        End If
        If m_MinDist > m_MinConf Then
            bCorrect = True
            m_MinDist = CDbl(m_MinConf)
        End If
        If bCorrect Then tbMinDistance.Value = CInt(m_MinConf - m_MinDist)
        txtMinDistance.Text = m_MinDist.ToString()
        ' Uses the possibly corrected trackbar value, so the relative threshold is m_MinDist /
        ' 100.
        dRelativeThreshold = ((tbMinConfidence.Value - tbMinDistance.Value) / m_Divide)
        m_ResultMatrix.RelativeThreshold = dRelativeThreshold
        RefreshStatisticValues()
        m_bDuringLoad = False
    End Sub

    Private Sub tbZoom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbZoom.ValueChanged
        If m_bDuringLoad = True Then
            Exit Sub
        End If
        ' A zero value is skipped so the height factor never becomes 0; 100 gives factor 1.0, 150
        ' gives 1.5.
        If tbZoom.Value > 0 Then
            m_ResultMatrix.HeightZoomFactor = tbZoom.Value / 100
        End If
        ErrorProvider1.SetError(tbZoom, "")
    End Sub

    ''' <summary>
    ''' Accepts a typed confidence between 0 and 100 and pushes it to the trackbar, whose
    ''' ValueChanged handler applies the thresholds; text that doesn't parse or is out of range only
    ''' shows an error.
    ''' </summary>
    Private Sub txtMinConfidence_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinConfidence.TextChanged
        If m_bDuringLoad = True Then
            ErrorProvider1.SetError(txtMinConfidence, "")
            Exit Sub
        End If
        Try
            Dim bOK As Boolean = True
            Dim dMinConf As Double = Convert.ToDouble(txtMinConfidence.Text)
            If dMinConf < 0 Or dMinConf > 100 Then
                bOK = False
                ErrorProvider1.SetError(txtMinConfidence, m_oResMgr.GetString("InvalidConfidence"))
            End If
            If bOK Then
                ErrorProvider1.SetError(txtMinConfidence, "")
                m_MinConf = Convert.ToDouble(txtMinConfidence.Text)
                ' Convert.ToInt32 rounds half to even, so 12.5 becomes 12 and 13.5 becomes 14.
                tbMinConfidence.Value = Convert.ToInt32(m_MinConf)
            End If
        Catch ex As Exception
            ErrorProvider1.SetError(txtMinConfidence, m_oResMgr.GetString("InvalidConfidence"))
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a whole-number distance between 0 and the current confidence, stores it, and sets
    ''' tbMinDistance to confidence minus distance, whose ValueChanged handler updates the relative
    ''' threshold.
    ''' </summary>
    Private Sub txtMinDistance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDistance.TextChanged
        Dim sTemp As String
        If m_bDuringLoad = True Then
            ErrorProvider1.SetError(txtMinDistance, "")
            Exit Sub
        End If
        Try
            Dim bOK As Boolean = True
            ' Parsed with Convert.ToInt32, so decimal text such as "12.5" throws and lands in the
            ' Catch as invalid.
            Dim dMinDistance As Double = Convert.ToInt32(txtMinDistance.Text)
            If dMinDistance < 0 Then
                bOK = False
            End If
            If dMinDistance > m_MinConf Then
                bOK = False
            End If
            If bOK Then
                m_MinDist = dMinDistance
                tbMinDistance.Value = CInt(m_MinConf - m_MinDist)
                ErrorProvider1.SetError(txtMinDistance, "")
            Else
                sTemp = m_oResMgr.GetString("InvalidDistance")
                ' The message format receives the allowed range, 0 and m_MinConf.
                ErrorProvider1.SetError(txtMinDistance, String.Format(sTemp, 0, m_MinConf))
            End If
        Catch ex As Exception
            sTemp = m_oResMgr.GetString("InvalidDistance")
            ErrorProvider1.SetError(txtMinDistance, String.Format(sTemp, 0, m_MinConf))
        End Try
    End Sub

    ''' <summary>
    ''' Reads every count and ratio from m_ResultMatrix, so it must not run before a matrix is
    ''' bound. Ratios are fractions that the percent format multiplies by 100, e.g. a recall of
    ''' 0.875 shows as "87.5 %".
    ''' </summary>
    Private Sub RefreshStatisticValues()
        lblDocCount.Text = m_ResultMatrix.DocumentCount.ToString()
        lblCorrectDocs.Text = m_ResultMatrix.CorrectDocuments.ToString()
        lblIncorrectDocs.Text = m_ResultMatrix.IncorrectDocuments.ToString()
        lblRejectedDocs.Text = m_ResultMatrix.UnclassifiedDocuments.ToString()

        lblMeanVal.Text = (m_ResultMatrix.BetaValue).ToString("0.0 %")
        lblRecallVal.Text = (m_ResultMatrix.Recall).ToString("0.0 %")
        lblPrecisionVal.Text = (m_ResultMatrix.Precision).ToString("0.0 %")
        lblExceptionDocs.Text = m_ResultMatrix.ExceptionDocuments.ToString
    End Sub

    ''' <summary>
    ''' loads the frmPrecisionRecall and displays the statistic values
    ''' </summary>
    Private Sub DisplayStatistics()
        Dim oFrm As frmPrecisionRecall
        oFrm = New frmPrecisionRecall()
        oFrm.DisplayPrecision(m_ResultMatrix, m_oProject, m_oRootDoc)
    End Sub

    ''' <summary>
    ''' displays the save benchmark modal dialog
    ''' </summary>
    Private Sub DisplaySaveBenchmark(ByVal proj As CscProject)
        Dim dlg As dlgSaveBenchmark
        Dim bCaptureScreen As Boolean

        dlg = New dlgSaveBenchmark

        ' The main window is captured before the save dialog opens; if capture throws, an error is
        ' shown and saving goes on without an image.
        bCaptureScreen = False
        Try
            bCaptureScreen = clsCaptureScreen.CaptureScreen(pfrmMain.Width, pfrmMain.Height, pfrmMain.Left, pfrmMain.Top)
        Catch ex As Exception
            MessageBox.Show(m_oResMgr.GetString("Message_ErrorCaptureScreenshot"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' On OK, a captured screenshot is written as a JPEG into the save folder under the
        ' dialog's file name, and the compare tools are re-evaluated because the folder now holds
        ' another benchmark.
        If dlg.Start(proj, m_oRootDoc, m_BenchmarksSavePath, clsBenchmarkCommon.BenchmarkType.btClassification, m_ResultMatrix) = DialogResult.OK Then
            If bCaptureScreen = True Then
                clsCaptureScreen.CapturedScreen.Save(System.IO.Path.Combine(m_BenchmarksSavePath, System.IO.Path.GetFileNameWithoutExtension(dlg.FileName) & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
            SetCompareReferenceButtonStatus()
            SetCompareTrainingButtonStatus()
            SetCompareButtonStatus()
        End If

    End Sub

    ''' <summary>
    ''' compares the reference set benchmarks
    ''' </summary>
    Private Sub CompareReferenceBenchmarks()
        DisplayCompareDialog(m_BenchmarksCompareReferencePath)
        SetCompareReferenceButtonStatus()
        SetCompareButtonStatus()
    End Sub

    ''' <summary>
    ''' compares the training benchmarks
    ''' </summary>
    Private Sub CompareTrainingBenchmarks()
        DisplayCompareDialog(m_BenchmarksCompareTrainingPath)
        SetCompareTrainingButtonStatus()
        SetCompareButtonStatus()
    End Sub

    ''' <summary>
    ''' displays the compare modal dialog
    ''' </summary>
    Private Sub DisplayCompareDialog(ByVal comparePath As String)
        Dim dlg As dlgCompareClassBenchmarks
        Dim clsX As clsBenchmarkCommon

        ' Opens the comparison only when the folder holds more than one benchmark, since comparing
        ' needs at least two; otherwise an error message is shown.
        clsX = New clsBenchmarkCommon(comparePath)
        If clsX.BenchmarksCount > 1 Then
            dlg = New dlgCompareClassBenchmarks(comparePath)
            dlg.ShowDialog()
            dlg.Dispose()
        Else
            MessageBox.Show(m_oResMgr.GetString("Message_BenchmarkFilesNotExist"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' displays the class exceptions modal dialog
    ''' </summary>
    Private Sub DisplayClassExceptionsDialog()
        Dim fClsExceptions As dlgClassExceptions

        fClsExceptions = New dlgClassExceptions(m_oProject)
        ' Only a Yes result marks the project modified and redraws the matrix with the changed
        ' exceptions.
        If fClsExceptions.ShowDialog = DialogResult.Yes Then
            pfrmMain.ProjectModified()
            RefreshRM()
        End If
        fClsExceptions.Dispose()

    End Sub

    ''' <summary>
    ''' used to refresh the result matrix set
    ''' note that this preserves aready applied exception rules
    ''' </summary>
    Public Sub RefreshRM()
        ' Does nothing until a matrix is bound.
        If m_ResultMatrix Is Nothing Then Exit Sub
        m_ResultMatrix.RefreshDisplay()
        RefreshStatisticValues()
    End Sub

    ''' <summary>
    ''' sets the training benchmarks path
    ''' </summary>
    Private Sub SetTrainingSetBenchmarksPath(ByRef path As String)
        ' Writes its result into the ByRef argument, which callers pass as either the
        ' compare-training or the save path field. The path is <project
        ' folder>\Benchmarks\Classification\Training\<view name>, or empty when the project has no
        ' file name or no view is selected.
        Dim cbx As Infragistics.Win.UltraWinToolbars.ComboBoxTool
        Dim itm As Infragistics.Win.ValueListItem
        Dim cvID As Integer
        Dim viewName As String

        If m_oProject Is Nothing OrElse m_oProject.FileName = "" Then
            path = String.Empty
            Return
        End If

        cbx = CType(utmResultMatrix.Tools("ViewCombo"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
        If cbx.SelectedIndex = -1 Then
            path = String.Empty
            Return
        End If

        itm = cbx.SelectedItem
        ' The item's data value is the 1-based view index stored by UpdateViews.
        cvID = CType(itm.DataValue, Integer)
        viewName = m_oProject.Views.Item(cvID).Name

        path = System.IO.Path.Combine("Benchmarks", "Classification")
        path = System.IO.Path.Combine(path, "Training")
        path = System.IO.Path.Combine(path, viewName)

        path = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(m_oProject.FileName), path)
    End Sub

    ''' <summary>
    ''' sets the reference set benchmarks path
    ''' </summary>
    Private Sub SetReferenceSetBenchmarksPath(ByRef path As String)
        ' Same scheme without the view level, <project
        ' folder>\Benchmarks\Classification\Reference, or empty without a project file.
        If m_oProject Is Nothing OrElse m_oProject.FileName = "" Then
            path = String.Empty
            Return
        End If
        path = System.IO.Path.Combine("Benchmarks", "Classification")
        path = System.IO.Path.Combine(path, "Reference")
        path = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(m_oProject.FileName), path)
    End Sub

    ''' <summary>
    ''' sets the compare training dlg button status
    ''' </summary>
    Private Sub SetCompareTrainingButtonStatus()

        Dim clsX As clsBenchmarkCommon
        Dim _combo As Infragistics.Win.UltraWinToolbars.ComboBoxTool
        Dim _shProps As Infragistics.Win.UltraWinToolbars.SharedProps

        clsX = New clsBenchmarkCommon(m_BenchmarksCompareTrainingPath)

        _combo = CType(utmResultMatrix.Tools("ViewCombo"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
        _shProps = utmResultMatrix.Tools("CompareTrainingBenchmarks").SharedProps

        ' Enabled only with a saved project, a selected view, a non-empty training path and more
        ' than one benchmark in that folder.
        If _
            (m_oProject Is Nothing OrElse m_oProject.FileName = "") OrElse _
            (_combo.SelectedIndex = -1) OrElse _
            (m_BenchmarksCompareTrainingPath = "") OrElse _
            (clsX.BenchmarksCount <= 1) _
        Then
            _shProps.Enabled = False
        Else
            _shProps.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' sets the compare reference dlg button status
    ''' </summary>
    Private Sub SetCompareReferenceButtonStatus()

        Dim clsX As clsBenchmarkCommon
        Dim _shProps As Infragistics.Win.UltraWinToolbars.SharedProps

        clsX = New clsBenchmarkCommon(m_BenchmarksCompareReferencePath)

        _shProps = utmResultMatrix.Tools("CompareReferenceBenchmarks").SharedProps

        ' Same rules as the training button, minus the view selection check.
        If _
            (m_oProject Is Nothing OrElse m_oProject.FileName = "") OrElse _
            (m_BenchmarksCompareReferencePath = "") OrElse _
            (clsX.BenchmarksCount <= 1) _
        Then
            _shProps.Enabled = False
        Else
            _shProps.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' sets the compare dlg button status
    ''' </summary>
    Private Sub SetCompareButtonStatus()
        ' The general compare tool is enabled whenever either specific compare tool is.
        utmResultMatrix.Tools("CompareBenchmarks").SharedProps.Enabled = _
            utmResultMatrix.Tools("CompareReferenceBenchmarks").SharedProps.Enabled Or _
            utmResultMatrix.Tools("CompareTrainingBenchmarks").SharedProps.Enabled
    End Sub

    ''' <summary>
    ''' sets the save dlg button status
    ''' </summary>
    Private Sub SetSaveButtonStatus()

        Dim _combo As Infragistics.Win.UltraWinToolbars.ComboBoxTool
        Dim _shProps As Infragistics.Win.UltraWinToolbars.SharedProps

        ' With no calculation yet, saving is disabled; otherwise the rules depend on which set was
        ' calculated last.
        Select Case m_currentCalculationMode
            Case CalculationMode.Reference

                _combo = CType(utmResultMatrix.Tools("ViewCombo"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
                _shProps = utmResultMatrix.Tools("SaveBenchmark").SharedProps

                If _
                    (m_oProject Is Nothing OrElse m_oProject.FileName = "") OrElse _
                    (m_BenchmarksSavePath = "") _
                Then
                    _shProps.Enabled = False
                Else
                    _shProps.Enabled = True
                End If

            Case CalculationMode.Training

                _combo = CType(utmResultMatrix.Tools("ViewCombo"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
                _shProps = utmResultMatrix.Tools("SaveBenchmark").SharedProps

                ' The save path was fixed to the calculated view in LoadTrainSet, while the
                ' compare-training path follows the combo; once another view is selected the two
                ' differ and saving is blocked, so a benchmark isn't filed under the wrong view.
                If _
                    (m_oProject Is Nothing OrElse m_oProject.FileName = "") OrElse _
                    (_combo.SelectedIndex = -1) OrElse _
                    (m_BenchmarksSavePath = "") OrElse _
                    (Not m_BenchmarksSavePath.Equals(m_BenchmarksCompareTrainingPath)) _
                Then
                    _shProps.Enabled = False
                Else
                    _shProps.Enabled = True
                End If

            Case CalculationMode.None

                utmResultMatrix.Tools("SaveBenchmark").SharedProps.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' loads the training calculation matrix
    ''' </summary>
    Private Sub LoadTrainSet()
        ' Calculates the training set for the selected view through the main form; only on success
        ' are the mode, save path and save button updated and the thresholds and zoom reset.
        Dim nViewID As Integer
        Dim cbx As Infragistics.Win.UltraWinToolbars.ComboBoxTool

        cbx = CType(utmResultMatrix.Tools("ViewCombo"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)

        If cbx.SelectedIndex < 0 Then
            Exit Sub
        End If

        nViewID = m_ViewMapping.Item(cbx.SelectedIndex)
        If pfrmMain.OnTSResultMatrix(nViewID) = True Then

            m_currentCalculationMode = CalculationMode.Training

            SetTrainingSetBenchmarksPath(m_BenchmarksSavePath)
            SetSaveButtonStatus()
            ResetSettings()

        End If

    End Sub

    ''' <summary>
    ''' loads the reference set calculation matrix
    ''' </summary>
    Private Sub LoadTestSet(ByVal bUseHierarchicalClassification As Boolean)

        ' Calculates the reference set through the main form; on success the save path points to
        ' the reference folder and the threshold controls are enabled only when hierarchical rules
        ' are ignored.
        If pfrmMain.OnRefSetResultMatrix(bUseHierarchicalClassification) = True Then

            m_currentCalculationMode = CalculationMode.Reference
            SetReferenceSetBenchmarksPath(m_BenchmarksSavePath)
            SetSaveButtonStatus()

            Me.EnableMinConfidence(Not bUseHierarchicalClassification)
            Me.EnableMinDistance(Not bUseHierarchicalClassification)

            ResetSettings()

        End If

    End Sub

    Private Sub EnableMinDistance(ByVal bFlag As Boolean)
        tbMinDistance.Enabled = bFlag
        lblMinDistance.Enabled = bFlag
        txtMinDistance.Enabled = bFlag
    End Sub

    Private Sub EnableMinConfidence(ByVal bFlag As Boolean)
        tbMinConfidence.Enabled = bFlag
        lblMinConfidence.Enabled = bFlag
        txtMinConfidence.Enabled = bFlag
    End Sub

    Private Sub EnableZoom(ByVal bFlag As Boolean)
        tbZoom.Enabled = bFlag
        lblZoom.Enabled = bFlag
    End Sub


    ''' <summary>
    ''' resets the result matrix settings
    ''' </summary>
    Private Sub ResetSettings()
        ' Assigning a changed trackbar value raises its ValueChanged handler unless m_bDuringLoad
        ' is set, so outside of loading a reset can also push zoom 1.0 and zero thresholds to the
        ' matrix.
        tbZoom.Value = 100
        tbMinConfidence.Value = 0
        txtMinConfidence.Text = CStr(0)
        tbMinDistance.Value = 0
        txtMinDistance.Text = CStr(0)
    End Sub

#End Region

#Region "Toolbar Events"

    Private Sub utmResultMatrix_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmResultMatrix.ToolClick
        Dim toolKey As String = e.Tool.Key
        Select Case toolKey
            Case "CalculateTestSet"
                ' In training mode the save path stays on the training folder; in any other mode
                ' it is pointed at the reference folder.
                If m_currentCalculationMode <> CalculationMode.Training Then
                    SetReferenceSetBenchmarksPath(m_BenchmarksSavePath)
                End If
            Case "CalcTestSetWithHierarchicalRules"
                LoadTestSet(True)
            Case "CalcTestSetIgnoringHierarchicalRules"
                LoadTestSet(False)
            Case "CalculateTrainingSet"
                LoadTrainSet()
            Case "Statistics"
                DisplayStatistics()
            Case "ViewCombo"
            Case "SaveBenchmark"
                DisplaySaveBenchmark(m_oProject)
            Case "CompareReferenceBenchmarks"
                CompareReferenceBenchmarks()
            Case "CompareTrainingBenchmarks"
                CompareTrainingBenchmarks()
            Case "ClassExceptions"
                DisplayClassExceptionsDialog()
            Case Else
        End Select
    End Sub

    Private Sub utmResultMatrix_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utmResultMatrix.ToolValueChanged
        '' check the tool's key
        If e.Tool.Key = "ViewCombo" Then
            ' A new view selection re-derives the training benchmark folder and the compare and
            ' save tool states for that view.
            SetTrainingSetBenchmarksPath(m_BenchmarksCompareTrainingPath)
            SetCompareTrainingButtonStatus()
            SetCompareButtonStatus()
            SetSaveButtonStatus()
        End If
    End Sub

#End Region

#End Region

    Private Sub utmResultMatrix_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmResultMatrix.BeforeToolbarListDropdown
        e.Cancel = True 'do not remove better customize dialog
    End Sub

    ''' <summary>
    ''' gets called when the user control visibility is changed
    ''' </summary>
    Private Sub ctlResultMatrixControl_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Work is done only when the control becomes visible, not when it is hidden.
        If Not Me.Visible Then
            Exit Sub
        End If

        ' Class exceptions need a project with at least two classes.
        utmResultMatrix.Tools("ClassExceptions").SharedProps.Enabled = _
            Not m_oProject Is Nothing AndAlso m_oProject.ClassCount >= 2

        'evaluate view for benchmark path
        SetReferenceSetBenchmarksPath(m_BenchmarksCompareReferencePath)
        SetCompareReferenceButtonStatus()
        SetCompareButtonStatus()
    End Sub

End Class
