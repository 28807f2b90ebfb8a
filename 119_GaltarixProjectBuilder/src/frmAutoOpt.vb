' Runs an automatic search for content-classifier settings that raise precision on a chosen
' document set, and shows each result on a chart. DisplayDialogV6 snapshots the top-level content
' classifier's current settings and opens the form modally. btnStart_Click tries candidate
' settings one parameter at a time through TestWithParams, which applies them, retrains,
' classifies the test set and scores it with an error matrix. Each score is charted through
' DisplayPrecision. m_bStopPressed is shared by the buttons, the search loop and the project's
' progress events, which pass it back as a cancel flag. On close the user picks the best settings
' found or restores the starting ones.
Imports Galtarix.Shared.dlgErrorMessage
Imports System.Runtime.InteropServices
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared.WPF.Services
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.AFC
Imports System.ComponentModel

Partial Public Class frmAutoOpt


#Region "Vars"

    ''' <summary>
    ''' Classifier whose settings are changed for each test and restored or replaced when the form
    ''' closes.
    ''' </summary>
    Private m_AFClassifier As CscAFClassifier
    ''' <summary>
    ''' Declared WithEvents so the training and classifying progress handlers below receive the
    ''' project's events.
    ''' </summary>
    Private WithEvents m_Project As CscProject

    ''' <summary>
    ''' Training set handed to each retraining. The test set is classified and scored against its
    ''' root document.
    ''' </summary>
    Private m_TrainSet As CscTrainingSet
    Private m_TestSet As CscFileDocSet
    ''' <summary>
    ''' Classifier settings as they were when the dialog opened. They serve as the starting point,
    ''' the baseline precision and the restore target.
    ''' </summary>
    Private m_StartParams As clsAFClsParams
    ''' <summary>
    ''' Best-scoring settings found so far. It stays Nothing until some test beats the baseline, so
    ''' Close and Closing only prompt when there is an improvement.
    ''' </summary>
    Private m_BestParams As clsAFClsParams
    ''' <summary>
    ''' Cache of every settings object already scored, searched by ParamsExists so repeated
    ''' combinations are not trained again.
    ''' </summary>
    Private m_TestedParams As Collection
    ''' <summary>
    ''' Ranges, steps and on/off switches for each parameter swept by the search; frmAutoOptSettings
    ''' edits it.
    ''' </summary>
    Private m_AFParamRange As clsAFCParamRange
    ''' <summary>
    ''' Set by Stop, Close and closing. It is polled after each step of a test and in the progress
    ''' events to abort the run.
    ''' </summary>
    Private m_bStopPressed As Boolean
    ''' <summary>
    ''' True while btnStart_Click is running; the Closing handler refuses to close the form while it
    ''' is set.
    ''' </summary>
    Private m_bRunning As Boolean

    Private Const HELP_CONTEXT_ID As Integer = 2

    ''' <summary>
    ''' Snapshot of one charted result: its precision in percent, its test index, and the running
    ''' maximum and minimum at that moment.
    ''' </summary>
    Private Class clsPrec
        Public Precision As Double
        Public Num As Integer
        Public MaxPrecision As Double
        Public MinPrecision As Double
    End Class

    ''' <summary>
    ''' Number of points shown on the chart and the largest size the precision queue is allowed to
    ''' reach.
    ''' </summary>
    Private QUEUESIZE_DYNAM As Integer = 60
    Private QUEUESIZE_MAXIM As Integer = 1000

    ''' <summary>
    ''' Counts started runs; from the second run on, the chart and the min/max tracking are reset
    ''' before testing.
    ''' </summary>
    Private m_start_times As Integer = 0

    ''' <summary>
    ''' Last charted precision in percent; CreatePrecisionChart compares it with the new value to
    ''' decide whether to redraw.
    ''' </summary>
    Private m_precision As Object = 0.0
    ''' <summary>
    ''' Sliding window of clsPrec entries feeding the chart; the oldest entry is dropped once it
    ''' holds QUEUESIZE_DYNAM items.
    ''' </summary>
    Private m_precisionQueue As New Queue(QUEUESIZE_DYNAM)
    ''' <summary>
    ''' Index of the next result to chart; 0 is the original settings, and each later test is
    ''' numbered in order.
    ''' </summary>
    Private m_precision_num As Integer = 0

    Private m_xShifted As Integer

    ''' <summary>
    ''' Running maximum and minimum of charted precision. They start at the opposite extremes so the
    ''' first value sets both.
    ''' </summary>
    Private m_maxvalUC As Double = Double.MinValue
    Private m_minvalUC As Double = Double.MaxValue

    ''' <summary>
    ''' Read by the caller after the dialog closes; set to True only when the user chose to apply
    ''' the best settings.
    ''' </summary>
    Public IsModified As Boolean

#End Region

    ''' <summary>
    ''' Opens the settings dialog on the shared range object, so any changes apply to the next run.
    ''' The button is disabled while a run is in progress.
    ''' </summary>
    Private Sub btnAdvanced_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdvanced.Click
        Dim Dialog As New frmAutoOptSettings()
        Dialog.DisplaySettings(m_AFParamRange)
    End Sub

    ''' <summary>
    ''' Asks whether to keep the best settings or go back to the starting ones, then closes the
    ''' form. Cancel leaves the form open.
    ''' </summary>
    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        m_bStopPressed = True
        If (Not m_BestParams Is Nothing) Then
            Dim msg As String
            Dim Ret As System.Windows.Forms.DialogResult

            ' Both precisions are fractions and are shown as percentages with three decimals, for
            ' example 0.8125 shows as 81.250.
            msg = String.Format(frmAutoOpt_lng.ApplyChanges, (m_StartParams.m_Precision * 100).ToString("0.000"), (m_BestParams.m_Precision * 100).ToString("0.000"))

            Ret = System.Windows.Forms.MessageBox.Show(msg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel)

            If Ret = DialogResult.Cancel Then Exit Sub
            If Ret = DialogResult.Yes Then
                ApplyParamsToClassifier(m_BestParams)
                IsModified = True
            End If
            If Ret = DialogResult.No Then
                ApplyParamsToClassifier(m_StartParams)
            End If
            ' Clearing the best settings stops the Closing handler from asking the same question
            ' again.
            m_BestParams = Nothing
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only raises the flag; the running loop, TestWithParams and the progress events check it and
    ''' unwind at their next check.
    ''' </summary>
    Private Sub btnStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStop.Click
        m_bStopPressed = True
        btnStop.Enabled = False
    End Sub

    Private Sub ClearChart()
        InitPrecisionChart()
    End Sub

    ''' <summary>
    ''' Resets the chart to an empty state: one row of QUEUESIZE_DYNAM Double columns with no
    ''' values, a hidden line, four fixed series colours and a 0–100 Y axis.
    ''' </summary>
    Private Sub InitPrecisionChart()
        Dim value As Double
        Dim dt As New DataTable
        Dim rowItems As List(Of String) = New List(Of String)
        rowItems.Clear()

        ' Each column is named by its index and typed Double, taken from the uninitialized local.
        For i As Integer = 0 To QUEUESIZE_DYNAM - 1
            dt.Columns.Add(dt.Columns.Count.ToString, value.GetType)
            rowItems.Add(Nothing)
        Next

        dt.Rows.Add(rowItems.ToArray())

        PrecisionChart.DataSource = dt

        ' A zero thickness hides the line until the first redraw sets it back to 1.
        PrecisionChart.LineChart.Thickness = 0
        PrecisionChart.TitleBottom.Text = String.Format(frmAutoOpt_lng.LastPrecisionAt, "0.0", "0")

        Dim ColorsInit(3) As Color

        ColorsInit(0) = Color.Green
        ColorsInit(1) = Color.Red
        ColorsInit(2) = Color.Blue
        ColorsInit(3) = Color.Goldenrod

        ' Custom palette colours are taken in series order, so the precision, maximum and minimum
        ' rows drawn later get green, red and blue.
        PrecisionChart.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomSkinSeriesColor
        PrecisionChart.ColorModel.CustomPalette = ColorsInit

        PrecisionChart.Axis.Y.RangeMax = Math.Round(100, 0)
        PrecisionChart.Axis.Y.RangeMin = Math.Round(0, 0)
    End Sub

    Private Sub CreatePrecisionChartOld()
        If m_precision_num > QUEUESIZE_MAXIM Then
            m_bRunning = False
            btnStart.Text = "Start"
        End If

        If m_precision_num > QUEUESIZE_DYNAM - 1 Then
            QUEUESIZE_DYNAM = m_precision_num + 1
        End If

        m_precisionQueue.Enqueue(m_precision)


        Dim v As Double = m_precision

        If (v > m_maxvalUC) Then
            m_maxvalUC = v
        End If
        If (v < m_minvalUC) Then
            m_minvalUC = v
        End If

        ' average of minval and maxval
        Dim avg As Double = (m_maxvalUC + m_minvalUC) / 2


        ' half of range of minval and maxval
        Dim avgRange As Double = (m_maxvalUC - m_minvalUC) / 2
        If (avgRange < 10) Then
            avgRange = 2
        Else
            avgRange = 2 + (avgRange * 0.1)
        End If


        ' set minimal div buffer for range
        If (m_minvalUC < avgRange + 2) Then
            PrecisionChart.Axis.Y.RangeMin = 0
        Else
            PrecisionChart.Axis.Y.RangeMin = (m_minvalUC - avgRange - 2)

        End If

        ' set maximal div buffer for range
        If (m_maxvalUC + avgRange + 2 > 100) Then
            PrecisionChart.Axis.Y.RangeMax = 100
        Else
            PrecisionChart.Axis.Y.RangeMax = ((m_maxvalUC) + avgRange + 2)

        End If

        Dim dt As DataTable = DirectCast(PrecisionChart.DataSource, DataTable)
        dt.Rows.Clear()
        dt.Columns.Clear()

        If m_precision_num > QUEUESIZE_DYNAM - 1 Then
            m_xShifted = m_precision_num - QUEUESIZE_DYNAM - 1
        Else
            m_xShifted = 0
        End If


        Dim len As Integer = 30

        For i As Integer = 1 To QUEUESIZE_DYNAM
            Dim name As String = (i + m_xShifted).ToString
            dt.Columns.Add(name + Space(39), GetType(Double))
        Next

        Dim Row() As Object = New Object(0) {}
        Dim RowMaxVal() As Object = New Object(0) {}
        Dim RowMinVal() As Object = New Object(0) {}


        ReDim Row(QUEUESIZE_DYNAM - 1)
        ReDim RowMaxVal(QUEUESIZE_DYNAM - 1)
        ReDim RowMinVal(QUEUESIZE_DYNAM - 1)

        Dim qa As Array = m_precisionQueue.ToArray
        For ind As Integer = 0 To QUEUESIZE_DYNAM - 1

            If ind < qa.Length Then
                Row(ind) = CDbl(qa.GetValue(ind))
            Else
                Row(ind) = Nothing
            End If

            RowMaxVal(ind) = m_maxvalUC
            RowMinVal(ind) = m_minvalUC

        Next

        dt.Rows.Add(Row)
        dt.Rows.Add(RowMaxVal)
        dt.Rows.Add(RowMinVal)


        Dim lastprec As Double
        lastprec = qa.GetValue(m_precision_num)

        PrecisionChart.TitleBottom.Text = String.Format(frmAutoOpt_lng.LastPrecisionAt, ((Math.Round(lastprec * 1000)) / 1000).ToString("f3"), (m_precision_num))

        PrecisionChart.DataSource = dt
        PrecisionChart.LineChart.Thickness = 1


    End Sub

    ''' <summary>
    ''' Converts the fraction to percent, records it in the sliding window with the current running
    ''' max and min, pads the Y axis around that range, and rebuilds the chart table when a redraw
    ''' is due.
    ''' </summary>
    Private Sub CreatePrecisionChart(ByVal dValue As Double)

        ' A new snapshot object is created for each call, so entries already in the queue keep
        ' their own values.
        Dim pq As New clsPrec
        Dim lastprec As Double

        lastprec = m_precision

        m_precision = dValue * 100

        ' Dequeuing before the enqueue keeps the window at no more than QUEUESIZE_DYNAM (60)
        ' points, dropping the oldest.
        If m_precisionQueue.Count >= QUEUESIZE_DYNAM Then
            m_precisionQueue.Dequeue()
        End If

        Dim v As Double = m_precision

        If (v > m_maxvalUC) Then
            m_maxvalUC = v
        End If
        If (v < m_minvalUC) Then
            m_minvalUC = v
        End If

        pq.Precision = v
        pq.Num = m_precision_num
        pq.MaxPrecision = m_maxvalUC
        pq.MinPrecision = m_minvalUC

        m_precisionQueue.Enqueue(pq)

        ' average of minval and maxval
        Dim avg As Double = (m_maxvalUC + m_minvalUC) / 2


        ' half of range of minval and maxval
        Dim avgRange As Double = (m_maxvalUC - m_minvalUC) / 2
        ' Padding is 2 for a narrow spread, otherwise 2 plus a tenth of the half spread. For min
        ' 70 and max 90, the half spread of 10 gives 3, so the axis runs from 65 to 95. For min 80
        ' and max 85 it gives 2, so the axis runs from 76 to 89. Both ends are clamped to 0 and
        ' 100.
        If (avgRange < 10) Then
            avgRange = 2
        Else
            avgRange = 2 + (avgRange * 0.1)
        End If


        ' set minimal div buffer for range
        If (m_minvalUC < avgRange + 2) Then
            PrecisionChart.Axis.Y.RangeMin = 0
        Else
            PrecisionChart.Axis.Y.RangeMin = (m_minvalUC - avgRange - 2)

        End If

        ' set maximal div buffer for range
        If (m_maxvalUC + avgRange + 2 > 100) Then
            PrecisionChart.Axis.Y.RangeMax = 100
        Else
            PrecisionChart.Axis.Y.RangeMax = ((m_maxvalUC) + avgRange + 2)

        End If

        ' Redraws when the precision changed, during roughly the first window's worth of points,
        ' or at every tenth point. Otherwise a run of identical results only updates the axis
        ' range.
        If lastprec <> CDbl(m_precision) Or m_precision_num <= QUEUESIZE_DYNAM Or m_precision_num Mod 10 = 0 Then

            Dim dt As DataTable = DirectCast(PrecisionChart.DataSource, DataTable)
            dt.Rows.Clear()
            dt.Columns.Clear()

            Dim qa As Array = m_precisionQueue.ToArray

            ' Filled columns are labelled with the test index of their entry, so after the window
            ' slides the labels show the real test numbers. Empty slots use their position.
            For i As Integer = 0 To QUEUESIZE_DYNAM - 1

                If i >= qa.Length Then
                    dt.Columns.Add(i.ToString + Space(39), GetType(Double))
                Else
                    Dim pc1 As clsPrec = DirectCast(qa.GetValue(i), clsPrec)
                    dt.Columns.Add(pc1.Num.ToString + Space(39), GetType(Double))
                End If
            Next

            Dim Row() As Object = New Object(0) {}
            Dim RowMaxVal() As Object = New Object(0) {}
            Dim RowMinVal() As Object = New Object(0) {}


            ReDim Row(QUEUESIZE_DYNAM - 1)
            ReDim RowMaxVal(QUEUESIZE_DYNAM - 1)
            ReDim RowMinVal(QUEUESIZE_DYNAM - 1)

            ' Three rows are built: precision, running maximum and running minimum. Filled slots
            ' use each entry's stored snapshot so the lines show how max and min changed over
            ' time. Empty slots have no precision and the current max and min.
            For i As Integer = 0 To QUEUESIZE_DYNAM - 1

                If i >= qa.Length Then
                    Row(i) = Nothing
                    RowMaxVal(i) = m_maxvalUC
                    RowMinVal(i) = m_minvalUC
                Else
                    Dim pc1 As clsPrec = DirectCast(qa.GetValue(i), clsPrec)

                    Row(i) = pc1.Precision
                    RowMaxVal(i) = pc1.MaxPrecision
                    RowMinVal(i) = pc1.MinPrecision

                End If

            Next

            dt.Rows.Add(Row)
            dt.Rows.Add(RowMaxVal)
            dt.Rows.Add(RowMinVal)

            Dim lv As Double
            lv = m_precision
            ' The bottom title shows the latest precision rounded to three decimals and the index
            ' of that result.
            PrecisionChart.TitleBottom.Text = String.Format(frmAutoOpt_lng.LastPrecisionAt, ((Math.Round(lv * 1000)) / 1000).ToString("f3"), (m_precision_num))

            PrecisionChart.DataSource = dt
            PrecisionChart.LineChart.Thickness = 1
        End If
    End Sub

    ''' <summary>
    ''' Charts one result and then advances the result counter, so the first call (the original
    ''' settings) is plotted as point 0.
    ''' </summary>
    Private Sub DisplayPrecision(ByRef dValue As Double, Optional ByRef Capt As String = "")

        CreatePrecisionChart(dValue)

        m_precision_num += 1
    End Sub

    ''' <summary>
    ''' Blocks closing during a run. Otherwise it offers the best settings if any were found,
    ''' restores the classifier and drops the form's references. Cancel at the prompt keeps the form
    ''' open.
    ''' </summary>
    Private Sub frmAutoOpt_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Cancel As Short = eventArgs.Cancel
        ' The close is cancelled through the jump, which skips the prompt and the reference
        ' clean-up.
        If m_bRunning Then
            System.Windows.Forms.MessageBox.Show(frmAutoOpt_lng.PressStop, m_IOEM.MsgBoxTitle)
            Cancel = True
            GoTo ExitEarly
        End If

        If (Not m_BestParams Is Nothing) Then
            Dim bExit As Boolean

            Dim msg As String
            Dim Ret As DialogResult

            msg = String.Format(frmAutoOpt_lng.ApplyChanges, (m_StartParams.m_Precision * 100).ToString("0.000"), (m_BestParams.m_Precision * 100).ToString("0.000"))
            Ret = System.Windows.Forms.MessageBox.Show(msg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            bExit = Ret = DialogResult.Cancel

            If bExit Then
                Cancel = True
                GoTo ExitEarly
            End If
            ' Setting the stop flag is harmless here because the run has already finished; it
            ' keeps any late event handler cancelling.
            m_bStopPressed = True
            If Ret = DialogResult.Yes Then
                ApplyParamsToClassifier(m_BestParams)
                IsModified = True
            End If
            If Ret = DialogResult.No Then
                ApplyParamsToClassifier(m_StartParams)
            End If
        ElseIf Not IsModified Then
            ' The tests leave their settings in the classifier, so the start settings go back
            ' unless Close already applied the best ones.
            ApplyParamsToClassifier(m_StartParams)
        End If

        ' The references are released only on a real close, because the jumps to ExitEarly skip
        ' this part.
        m_AFClassifier = Nothing
        m_Project = Nothing
        m_TrainSet = Nothing
        m_TestSet = Nothing
        m_StartParams = Nothing
        m_BestParams = Nothing
        m_TestedParams = Nothing
        m_AFParamRange = Nothing


ExitEarly:
        eventArgs.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' Optimizes the content classifier of a view: its learn set is the set tested, and the classifier is trained
    ''' with the project's training set.
    ''' </summary>
    Public Sub DisplayDialog(ByVal oParent As Form, ByVal Proj As Galtarix.Cascade.Project.CscProject, ByVal ViewOptions As clsViewOptions, ByVal SubSetName As String)
        ' Wraps the WinForms owner for the common entry point and passes Nothing as the training
        ' set. The view's learn set becomes the test set, and its name is shown as the set name.
        DisplayDialogV6(New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(oParent), Proj, Nothing, ViewOptions.Learnset, ViewOptions.ViewName, SubSetName)
    End Sub

    ''' <summary>
    ''' Snapshots the classifier settings, prepares an empty result cache and default ranges, and
    ''' then shows the form modally. This call returns only after the form has closed.
    ''' </summary>
    Public Sub DisplayDialogV6(ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow, ByRef Proj As Galtarix.Cascade.Project.CscProject, ByRef TrainSet As Galtarix.Cascade.Project.CscTrainingSet, _
                                 ByRef FileDocSet As Galtarix.Cascade.Project.CscFileDocSet, _
                                         ByVal SetName As String, ByVal SubSetName As String)
        m_Project = Proj
        IsModified = False
        ' The settings are read before any test changes them, so m_StartParams always holds the
        ' values to restore.
        m_AFClassifier = Proj.GetTopLevelContentClassifier
        m_TrainSet = TrainSet
        m_TestSet = FileDocSet

        Frame1.Text = frmAutoOpt_lng.OptimizeWith
        Label1.Text = frmAutoOpt_lng.DocumentSet
        Label4.Text = frmAutoOpt_lng.DocumentSubSet
        Label2.Text = frmAutoOpt_lng.MaxPrecision

        lbDocSet.Text = SetName
        lbSubSet.Text = SubSetName

        ' m_Precision is not filled here; it is set by the first test in btnStart_Click.
        m_StartParams = New clsAFClsParams()
        m_StartParams.m_MaxFeatures = m_AFClassifier.MaxFeatures
        m_StartParams.m_MaxFeatureLen = m_AFClassifier.MaxFeatureLen
        m_StartParams.m_MinFeatureLen = m_AFClassifier.MinFeatureLen
        m_StartParams.m_MinFeatureFreq = m_AFClassifier.MinFreq
        m_StartParams.m_MinClassEntropy = m_AFClassifier.MinClassEntropy
        m_StartParams.m_UseFuzzyStrMatch = m_AFClassifier.UseStrings
        m_StartParams.m_UseWords = m_AFClassifier.WordsBegin
        m_TestedParams = New Collection()
        m_AFParamRange = New clsAFCParamRange()

        ' Resets the chart for the first run; later runs reset it again in btnStart_Click.
        ClearChart()

        oParent.SetOwnerForm(Me)
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Shows the best precision so far as a percentage with three decimals.
    ''' </summary>
    Private Sub DisplayBestValues(ByRef Params As clsAFClsParams)
        lblMaxPrecision.Text = (Params.m_Precision * 100).ToString("0.000") & " %"

    End Sub
    ''' <summary>
    ''' Scores the original settings, then improves one parameter at a time, keeping each value that
    ''' strictly beats the best score so far. Full passes repeat while any pass improved. Every
    ''' exit, whether Stop, 100 %, an error or the end, passes through ExitEarly to re-enable the
    ''' buttons.
    ''' </summary>
    Private Sub btnStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStart.Click


        Dim HasImproved As Boolean
        Dim LoopBorder As Double
        Dim MinValue As Integer
        Dim MaxValue As Integer
        Dim CurValue As Integer
        Dim Value As Integer
        Dim dMinValue As Double
        Dim dMaxValue As Double
        Dim dCurValue As Double
        Dim dValue As Double
        Dim bCurValue As Boolean
        Dim Capt As String
        Dim TestParams As clsAFClsParams


        ' Each run starts a fresh chart window and counter; the cache in m_TestedParams is kept,
        ' so results from earlier runs are reused.
        m_precision_num = 0
        m_precision = 0.0
        m_precisionQueue = New Queue(QUEUESIZE_DYNAM)
        m_bStopPressed = False
        btnStart.Enabled = False
        btnStop.Enabled = True
        btnAdvanced.Enabled = False
        btnClose.Enabled = False

        m_bRunning = True

        ' The first run relies on the chart cleared in DisplayDialogV6. Later runs reset the
        ' min/max tracking so the axis is not stretched by the previous run's values.
        If m_start_times > 0 Then
            m_maxvalUC = Double.MinValue
            m_minvalUC = Double.MaxValue

            ClearChart()
            PrecisionChart.Refresh()

        End If

        m_start_times += 1

        Try
            StatusBar1.Panels(1).Text = frmAutoOpt_lng.TestOrgSettings
            ' The baseline is scored through the same path as the candidates, so it is also cached
            ' and the classifier is left holding the original settings.
            TestWithParams(m_StartParams)
            If m_bStopPressed Then
                GoTo ExitEarly
            End If

            ' LoopBorder is the score to beat. Only a strictly higher score counts, so ties keep
            ' the earlier settings.
            LoopBorder = m_StartParams.m_Precision
            DisplayPrecision(m_StartParams.m_Precision, "org.")
            lblStartPrecision.Text = (m_StartParams.m_Precision * 100).ToString("0.000") & " %"
            DisplayBestValues(m_StartParams)

            ' A precision of exactly 1 cannot be beaten, so the search is skipped.
            If LoopBorder = 1 Then
                MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GoTo ExitEarly
            End If

            ' Candidates are tested on a copy so the starting snapshot is never changed by the
            ' search.
            TestParams = m_StartParams.Clone()

            ' Each pass walks the enabled parameters in a fixed order: entropy, feature count,
            ' minimum and maximum feature length, frequency, then the two switches. Each parameter
            ' starts from the best values found for the ones before it.
            Do
                HasImproved = False

                '  MinClassEntropy
                If m_AFParamRange.m_bTestMinClassEntropy And Not m_bStopPressed Then
                    dMinValue = m_AFParamRange.m_MinClassEntropyStart
                    dMaxValue = m_AFParamRange.m_MinClassEntropyEnd
                    dCurValue = TestParams.m_MinClassEntropy
                    ' Sweeps from the start to the end value in the configured step, for example
                    ' 0.1 to 0.5 step 0.1 tests five values, holding every other parameter fixed.
                    For dValue = dMinValue To dMaxValue Step m_AFParamRange.m_MinClassEntropyStep
                        TestParams.m_MinClassEntropy = (dValue)
                        Capt = String.Format(frmAutoOpt_lng.TestMinClassEntropy, (dValue).ToString("0.00"))
                        StatusBar1.Panels(1).Text = Capt
                        TestWithParams(TestParams)
                        If m_bStopPressed Then
                            GoTo ExitEarly
                        End If
                        DisplayPrecision(TestParams.m_Precision, dValue.ToString("0.0"))
                        ' On improvement the tested object itself becomes the best; the clone
                        ' below ensures later sweeps never change it.
                        If TestParams.m_Precision > LoopBorder Then
                            LoopBorder = TestParams.m_Precision
                            dCurValue = (dValue)
                            HasImproved = True
                            m_BestParams = TestParams
                            DisplayBestValues(m_BestParams)
                            If LoopBorder = 1 Then
                                MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                GoTo ExitEarly
                            End If
                        End If
                        ' A fresh copy for the next value keeps the object just scored intact,
                        ' both in the cache and as m_BestParams.
                        TestParams = TestParams.Clone()
                    Next
                    ' After the sweep the parameter goes back to the best value found, or to the
                    ' value it had before the sweep if none improved.
                    TestParams.m_MinClassEntropy = (dCurValue)
                End If

                '  MaxFeatures
                If m_AFParamRange.m_bTestMaxFeatures And Not m_bStopPressed Then
                    MinValue = m_AFParamRange.m_MaxFeaturesStart
                    MaxValue = m_AFParamRange.m_MaxFeaturesEnd
                    CurValue = TestParams.m_MaxFeatures
                    ' Integer parameters are swept the same way, for example 100 to 500 step 100
                    ' tests five counts.
                    For Value = MinValue To MaxValue Step m_AFParamRange.m_MaxFeaturesStep
                        TestParams.m_MaxFeatures = (Value)
                        Capt = String.Format(frmAutoOpt_lng.TestMaxFeatures, (Value).ToString())
                        StatusBar1.Panels(1).Text = Capt
                        TestWithParams(TestParams)
                        If m_bStopPressed Then
                            GoTo ExitEarly
                        End If
                        DisplayPrecision(TestParams.m_Precision)
                        If TestParams.m_Precision > LoopBorder Then
                            LoopBorder = TestParams.m_Precision
                            CurValue = (Value)
                            HasImproved = True
                            m_BestParams = TestParams
                            DisplayBestValues(m_BestParams)
                            If LoopBorder = 1 Then
                                MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                GoTo ExitEarly
                            End If
                        End If
                        TestParams = TestParams.Clone()
                    Next
                    ' Leaves the best feature count in place for the remaining parameters of this
                    ' pass.
                    TestParams.m_MaxFeatures = (CurValue)
                End If

                '  MinFeatureLen
                If m_AFParamRange.m_bTestMinFeatureLen And Not m_bStopPressed Then
                    MinValue = m_AFParamRange.m_MinFeatureLenStart
                    MaxValue = m_AFParamRange.m_MinFeatureLenEnd
                    CurValue = TestParams.m_MinFeatureLen
                    For Value = MinValue To MaxValue Step m_AFParamRange.m_MinFeatureLenStep
                        TestParams.m_MinFeatureLen = (Value)
                        Capt = String.Format(frmAutoOpt_lng.TestMinFeatureLen, (Value).ToString())
                        StatusBar1.Panels(1).Text = Capt
                        TestWithParams(TestParams)
                        If m_bStopPressed Then
                            GoTo ExitEarly
                        End If
                        DisplayPrecision(TestParams.m_Precision)
                        If TestParams.m_Precision > LoopBorder Then
                            LoopBorder = TestParams.m_Precision
                            CurValue = (Value)
                            HasImproved = True
                            m_BestParams = TestParams
                            DisplayBestValues(m_BestParams)
                            If LoopBorder = 1 Then
                                MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                GoTo ExitEarly
                            End If
                        End If
                        TestParams = TestParams.Clone()
                    Next
                    TestParams.m_MinFeatureLen = (CurValue)
                End If

                '  MaxFeatureLen
                If m_AFParamRange.m_bTestMaxFeatureLen And Not m_bStopPressed Then
                    MinValue = m_AFParamRange.m_MaxFeatureLenStart
                    MaxValue = m_AFParamRange.m_MaxFeatureLenEnd
                    CurValue = TestParams.m_MaxFeatureLen
                    For Value = MinValue To MaxValue Step m_AFParamRange.m_MaxFeatureLenStep
                        TestParams.m_MaxFeatureLen = (Value)
                        Capt = String.Format(frmAutoOpt_lng.TestMaxFeatureLen, (Value).ToString())
                        StatusBar1.Panels(1).Text = Capt
                        TestWithParams(TestParams)
                        If m_bStopPressed Then
                            GoTo ExitEarly
                        End If
                        DisplayPrecision(TestParams.m_Precision)
                        If TestParams.m_Precision > LoopBorder Then
                            LoopBorder = TestParams.m_Precision
                            CurValue = (Value)
                            HasImproved = True
                            m_BestParams = TestParams
                            DisplayBestValues(m_BestParams)
                            If LoopBorder = 1 Then
                                MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                GoTo ExitEarly
                            End If
                        End If
                        TestParams = TestParams.Clone()
                    Next
                    TestParams.m_MaxFeatureLen = (CurValue)
                End If

                'MinFeatureFreq
                If m_AFParamRange.m_bTestMinFeatureFreq And Not m_bStopPressed Then
                    MinValue = m_AFParamRange.m_MinFeatureFreqStart
                    MaxValue = m_AFParamRange.m_MinFeatureFreqEnd
                    CurValue = TestParams.m_MinFeatureFreq
                    For Value = MinValue To MaxValue Step m_AFParamRange.m_MinFeatureFreqStep
                        TestParams.m_MinFeatureFreq = (Value)
                        Capt = String.Format(frmAutoOpt_lng.TestMinFrequency, (Value).ToString())
                        StatusBar1.Panels(1).Text = Capt
                        TestWithParams(TestParams)
                        If m_bStopPressed Then
                            GoTo ExitEarly
                        End If
                        DisplayPrecision(TestParams.m_Precision)
                        If TestParams.m_Precision > LoopBorder Then
                            LoopBorder = TestParams.m_Precision
                            CurValue = (Value)
                            HasImproved = True
                            m_BestParams = TestParams
                            DisplayBestValues(m_BestParams)
                            If LoopBorder = 1 Then
                                MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                GoTo ExitEarly
                            End If
                        End If
                        TestParams = TestParams.Clone()
                    Next
                    TestParams.m_MinFeatureFreq = (CurValue)
                End If

                '  UseWords
                If m_AFParamRange.m_bTestUseWords And Not m_bStopPressed Then
                    ' Switches are tested both ways: False first, then True, remembering whichever
                    ' beat the best score, or the prior value if neither did.
                    bCurValue = TestParams.m_UseWords
                    TestParams.m_UseWords = False
                    StatusBar1.Panels(1).Text = frmAutoOpt_lng.UseWordStartFALSE
                    TestWithParams(TestParams)
                    If m_bStopPressed Then
                        GoTo ExitEarly
                    End If
                    DisplayPrecision(TestParams.m_Precision)
                    If TestParams.m_Precision > LoopBorder Then
                        LoopBorder = TestParams.m_Precision
                        bCurValue = False
                        HasImproved = True
                        m_BestParams = TestParams
                        DisplayBestValues(m_BestParams)
                        If LoopBorder = 1 Then
                            MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            GoTo ExitEarly
                        End If
                    End If
                    ' The True test runs on a copy so the False result stays unchanged in the
                    ' cache and, if it was best, in m_BestParams.
                    TestParams = TestParams.Clone()
                    TestParams.m_UseWords = True
                    StatusBar1.Panels(1).Text = frmAutoOpt_lng.UseWordStartTRUE
                    TestWithParams(TestParams)
                    If m_bStopPressed Then
                        GoTo ExitEarly
                    End If
                    DisplayPrecision(TestParams.m_Precision)
                    If TestParams.m_Precision > LoopBorder Then
                        LoopBorder = TestParams.m_Precision
                        bCurValue = True
                        HasImproved = True
                        m_BestParams = TestParams
                        DisplayBestValues(m_BestParams)
                        If LoopBorder = 1 Then
                            MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            GoTo ExitEarly
                        End If
                    End If
                    ' The parameter is set to the remembered best value on a fresh copy before the
                    ' next parameter is tried.
                    TestParams = TestParams.Clone()
                    TestParams.m_UseWords = bCurValue
                End If

                '  UseFuzzyStringMatch
                If m_AFParamRange.m_bTestFuzzyStringMatch And Not m_bStopPressed Then
                    bCurValue = TestParams.m_UseFuzzyStrMatch
                    TestParams.m_UseFuzzyStrMatch = False
                    StatusBar1.Panels(1).Text = frmAutoOpt_lng.UseFuzzyMatchFALSE
                    TestWithParams(TestParams)
                    If m_bStopPressed Then
                        GoTo ExitEarly
                    End If
                    DisplayPrecision(TestParams.m_Precision)
                    If TestParams.m_Precision > LoopBorder Then
                        LoopBorder = TestParams.m_Precision
                        bCurValue = False
                        HasImproved = True
                        m_BestParams = TestParams
                        DisplayBestValues(m_BestParams)
                        If LoopBorder = 1 Then
                            MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            GoTo ExitEarly
                        End If
                    End If
                    TestParams = TestParams.Clone()
                    TestParams.m_UseFuzzyStrMatch = True
                    StatusBar1.Panels(1).Text = frmAutoOpt_lng.UseFuzzyMatchTRUE
                    TestWithParams(TestParams)
                    If m_bStopPressed Then
                        GoTo ExitEarly
                    End If
                    DisplayPrecision(TestParams.m_Precision)
                    If TestParams.m_Precision > LoopBorder Then
                        LoopBorder = TestParams.m_Precision
                        bCurValue = True
                        HasImproved = True
                        m_BestParams = TestParams
                        DisplayBestValues(m_BestParams)
                        If LoopBorder = 1 Then
                            MessageBox.Show(frmAutoOpt_lng.OptReached100, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            GoTo ExitEarly
                        End If
                    End If
                    TestParams = TestParams.Clone()
                    TestParams.m_UseFuzzyStrMatch = bCurValue
                End If

            Loop While HasImproved And Not m_bStopPressed

        Catch ex As Exception
            ' An error ends the run; execution falls through to ExitEarly, so the buttons are
            ' still restored.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ShowErrorEx(ex, "", "")
        End Try
' Restores the idle state of the buttons and clears the status panels, whatever way the run ended.
ExitEarly:
        btnStart.Enabled = True
        btnStop.Enabled = False
        btnAdvanced.Enabled = True
        btnClose.Enabled = True
        StatusBar1.Panels(1).Text = ""
        StatusBar1.Panels(2).Text = ""

        m_bRunning = False

    End Sub

    ''' <summary>
    ''' Linear search of the result cache using the settings' own IsEqual. On a match it returns
    ''' True and passes back the stored precision through OrgPrecision.
    ''' </summary>
    Private Function ParamsExists(ByRef TestParams As clsAFClsParams, ByRef OrgPrecision As Double) As Boolean
        Dim Params As clsAFClsParams
        For Each Params In m_TestedParams
            If Params.IsEqual(TestParams) Then
                ParamsExists = True
                OrgPrecision = Params.m_Precision
                Exit Function
            End If
        Next
        ParamsExists = False
    End Function

    ''' <summary>
    ''' Copies the seven tuning values onto the classifier; the stored precision is not part of the
    ''' classifier.
    ''' </summary>
    Private Sub ApplyParamsToClassifier(ByRef TestParams As clsAFClsParams)
        m_AFClassifier.MaxFeatures = TestParams.m_MaxFeatures
        m_AFClassifier.MaxFeatureLen = TestParams.m_MaxFeatureLen
        m_AFClassifier.MinFeatureLen = TestParams.m_MinFeatureLen
        m_AFClassifier.MinFreq = TestParams.m_MinFeatureFreq
        m_AFClassifier.MinClassEntropy = TestParams.m_MinClassEntropy
        m_AFClassifier.UseStrings = TestParams.m_UseFuzzyStrMatch
        m_AFClassifier.WordsBegin = TestParams.m_UseWords
    End Sub

    ''' <summary>
    ''' Scores one settings object and writes the score into its m_Precision. Cached combinations
    ''' take the stored score without retraining, so in that case the classifier keeps whatever
    ''' settings it had.
    ''' </summary>
    Private Sub TestWithParams(ByRef TestParams As clsAFClsParams)
        Dim Prec As Double
        Try
            If ParamsExists(TestParams, Prec) Then
                TestParams.m_Precision = Prec
            Else
                ' The classifier must hold the candidate settings before training, because
                ' training reads them from the classifier.
                ApplyParamsToClassifier(TestParams)
                ' DoEvents between steps lets a Stop click be handled. The checks after each step
                ' then leave without scoring or caching, and the caller stops right after.
                Application.DoEvents()
                m_Project.TrainClassification(m_TrainSet)
                If m_bStopPressed Then Exit Sub
                Application.DoEvents()
                m_Project.ClassifyDocSet(m_TestSet)
                If m_bStopPressed Then Exit Sub
                Application.DoEvents()
                ' Precision is the error matrix's beta value, computed from the project's
                ' classification of the test set's root document.
                CscErrorMatrix1.Calculate(m_Project, m_TestSet.RootDoc)
                TestParams.m_Precision = CscErrorMatrix1.BetaValue
                StatusBar1.Panels(0).Text = String.Format(frmAutoOpt_lng.LastPrecision, (TestParams.m_Precision * 100).ToString("0.000"))
                ' Only fully scored results are cached; aborted or failed tests are not added.
                m_TestedParams.Add(TestParams)
            End If
        Catch ex As Exception
            ' Errors with either of these two numbers are passed over without a message; any other
            ' error resets the cursor and is reported.
            If Err.Number = -2147479532 Or Err.Number = -2147479531 Then
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ShowErrorEx(ex, "", "")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reports classification progress and passes the stop request back through bCancel so the
    ''' project can stop part-way through the document set.
    ''' </summary>
    Private Sub m_Project_ClassifyingDocument(ByVal DocCount As Integer, ByVal MaxCount As Integer, ByVal StateMsg As String, ByRef bCancel As Boolean) Handles m_Project.ClassifyingDocument
        On Error Resume Next

        ' A zero total is replaced by 1 so the progress bar gets a valid maximum and shows empty.
        If MaxCount = 0 Then
            MaxCount = 1
            ProgressBar1.Value = 0
        End If

        ProgressBar1.Maximum = MaxCount
        ProgressBar1.Value = DocCount

        StatusBar1.Panels(2).Text = CStr(DocCount) & "/" & CStr(MaxCount)
        If m_bStopPressed Then
            bCancel = True
        End If

        ' DoEvents keeps the form painting and lets the Stop button be clicked during a long
        ' classification.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Clears the document counter once classification finishes.
    ''' </summary>
    Private Sub m_Project_ClassifyingDone() Handles m_Project.ClassifyingDone
        StatusBar1.Panels(2).Text = ""
    End Sub

    Private Sub m_Project_ClassifyingStarted() Handles m_Project.ClassifyingStarted
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same progress and cancel handling as classification, for training; a zero total is again
    ''' shown as 0 of 1.
    ''' </summary>
    Private Sub m_Project_TrainingDocument(ByVal DocCount As Integer, ByVal MaxCount As Integer, ByVal StateMsg As String, ByRef bCancel As Boolean) Handles m_Project.TrainingDocument
        If MaxCount = 0 Then
            MaxCount = 1
            ProgressBar1.Value = 0
        End If

        ProgressBar1.Maximum = MaxCount
        ProgressBar1.Value = DocCount

        StatusBar1.Panels(2).Text = CStr(DocCount) & "/" & CStr(MaxCount)
        If m_bStopPressed Then
            bCancel = True
        End If

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Keeps the form responsive as training finishes.
    ''' </summary>
    Private Sub m_Project_TrainingDone() Handles m_Project.TrainingDone
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Keeps the form responsive as training begins.
    ''' </summary>
    Private Sub m_Project_TrainingStarted() Handles m_Project.TrainingStarted
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the selected path, or an empty string when the dialog is cancelled; any other dialog
    ''' result also returns the selected path.
    ''' </summary>
    Private Function BrowseForFolder(ByVal Title As String, ByVal StartPath As String) As String
        FolderBrowserDialog1.Description = Title
        FolderBrowserDialog1.SelectedPath = StartPath
        If FolderBrowserDialog1.ShowDialog() = DialogResult.Cancel Then
            Return ""
        Else
            Return FolderBrowserDialog1.SelectedPath
        End If
    End Function


    ''' <summary>
    ''' Help button and the F1 key both open the help page for this dialog's context id.
    ''' </summary>
    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub frmAutoOpt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Shared Sub InternalShowHelp()
        ProjectExtension.modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

End Class
