' Shows a classification result as a vertical stack of CscResultGraph bars, one per class, inside
' this control. ShowCscResult counts how many classes can be shown, rebuilds the bar array only
' when that count changes, and then fills bar 0 with the result's first final class and the later
' bars with the best-scoring classes the project still knows. Colours, the confidence threshold
' and the parent control are kept in fields, copied into each bar when it is created, and pushed
' to existing bars when a setter runs. Resize, Load and DockChanged all stretch every bar to the
' control's width.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports Galtarix.Cascade.Project

<AttributeUsage(AttributeTargets.All, AllowMultiple:=True)> Public Class CscResultsGraph

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Localized strings such as "Class" and "classdeleted" are read from this resource set,
        ' which is looked up in the assembly holding frmMain.
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.CscResultsGraph_lng", GetType(frmMain).Module.Assembly)

    End Sub

    Public Const DFLT_CLASSCOUNT As Integer = 3
    Public Const DFLT_BORDEROFFSET As Integer = 10

    Private m_oResMgr As System.Resources.ResourceManager

    ''' <summary>
    ''' One bar per displayed class, in display order. It is Nothing until the first build and an
    ''' empty array after ClearControl.
    ''' </summary>
    Private m_vResGraph() As CscResultGraph
    ''' <summary>
    ''' The number of bars currently built; ShowCscResult compares its count with this to avoid
    ''' rebuilding needlessly.
    ''' </summary>
    Private m_CurrentClassCount As Integer
    Private m_InvalidGraphColor As Color = System.Drawing.SystemColors.HotTrack
    Private m_ValidGraphColor As Color = System.Drawing.Color.Green
    Private m_ValidUnconfidentGraphColor As Color = System.Drawing.Color.Yellow
    Private m_CscProject As CscProject = Nothing
    Private m_ConfidenceThreshold As Double
    ''' <summary>
    ''' The upper limit on bars that ShowCscResult will build; changing it affects only later calls.
    ''' </summary>
    Private m_ClassCount As Integer = DFLT_CLASSCOUNT
    Private m_MyParentCtl As ctlClassificationResults

    ''' <summary>
    ''' Replaces the bar array with lCnt new bars, each set up from the current fields. A count of 0
    ''' gives an empty array. Callers remove any old bars first with ClearControl.
    ''' </summary>
    Private Sub CreateResultGraphs(ByVal lCnt As Integer, Optional ByVal bSetDefaults As Boolean = True)

        Dim dConfTot As Double = 1
        ReDim m_vResGraph(lCnt - 1)
        Dim r As Integer
        For r = LBound(m_vResGraph) To UBound(m_vResGraph)
            m_vResGraph(r) = New CscResultGraph()
            With m_vResGraph(r)
                ' Each bar is made one pixel taller than its default height.
                .Size = New Size(m_vResGraph(r).Width, m_vResGraph(r).Height + 1)
                .ValidGraphColor = Me.m_ValidGraphColor
                .ValidUnconfidentGraphColor = Me.m_ValidUnconfidentGraphColor
                .InvalidGraphColor = Me.m_InvalidGraphColor
                .ConfidenceThreshold = Me.m_ConfidenceThreshold
                .ParentCtrl = Me.m_MyParentCtl
                If bSetDefaults Then
                    .ClassName = m_oResMgr.GetString("Class") & CStr(r)
                    ' Sample confidences take 1/1.3 of what is left: about 0.769, 0.178 and 0.041
                    ' for three bars, so each sample bar is shorter than the one before.
                    .ClassConfidence = dConfTot / 1.3
                    dConfTot = dConfTot - dConfTot / 1.3
                Else
                    .ClassName = ""
                    .ClassConfidence = 0
                End If
            End With
        Next r
        ' The bars are added to Controls before ResultStackOrder runs, and that method uses each
        ' bar's height to place it.
        Me.Controls.AddRange(m_vResGraph)
        ResultStackOrder()
        m_CurrentClassCount = lCnt
    End Sub

    Private Sub ResultStackOrder()
        Dim i As Integer
        For i = LBound(m_vResGraph) To UBound(m_vResGraph)
            ' Stacks the bars top to bottom below a 10-pixel margin; with a height of 20 the bars
            ' sit at y = 10, 30, 50.
            m_vResGraph(i).Location = New System.Drawing.Point(0, i * m_vResGraph(i).Height + DFLT_BORDEROFFSET)
        Next i
    End Sub

    Public Property ParentCtrl() As ctlClassificationResults
        Get
            Return Me.m_MyParentCtl
        End Get
        Set(ByVal Value As ctlClassificationResults)
            Me.m_MyParentCtl = Value
        End Set
    End Property

    Public Property InvalidGraphColor() As Color
        Get
            Return Me.m_InvalidGraphColor
        End Get
        Set(ByVal Value As Color)
            Me.m_InvalidGraphColor = Value
            ' The colour setters may run before any bars exist, so each one guards against
            ' Nothing. New bars pick up the colour from the field.
            If Not m_vResGraph Is Nothing Then
                Dim i As Integer
                For i = LBound(m_vResGraph) To UBound(m_vResGraph)
                    m_vResGraph(i).InvalidGraphColor = Me.m_InvalidGraphColor
                Next i
            End If
        End Set
    End Property

    Public Property ValidGraphColor() As Color
        Get
            Return Me.m_ValidGraphColor
        End Get
        Set(ByVal Value As Color)
            Me.m_ValidGraphColor = Value
            If Not m_vResGraph Is Nothing Then
                Dim i As Integer
                For i = LBound(m_vResGraph) To UBound(m_vResGraph)
                    m_vResGraph(i).ValidGraphColor = Me.m_ValidGraphColor
                Next i
            End If
        End Set
    End Property

    Public Property ValidUnconfidentGraphColor() As Color
        Get
            Return Me.m_ValidUnconfidentGraphColor
        End Get
        Set(ByVal Value As Color)
            Me.m_ValidUnconfidentGraphColor = Value
            If Not m_vResGraph Is Nothing Then
                Dim i As Integer
                For i = LBound(m_vResGraph) To UBound(m_vResGraph)
                    m_vResGraph(i).ValidUnconfidentGraphColor = Me.m_ValidUnconfidentGraphColor
                Next i
            End If
        End Set
    End Property

    Public Property CscProject() As CscProject
        Get
            Return Me.m_CscProject
        End Get
        Set(ByVal Value As CscProject)
            Me.m_CscProject = Value

            If Not Me.m_CscProject Is Nothing Then
                ' Stored scaled by 100, so a MinConfidence of 0.7 becomes 70. Existing bars
                ' receive it here and new bars when they are created.
                Me.m_ConfidenceThreshold = CDbl(Me.m_CscProject.MinConfidence) * 100.0

                If Not m_vResGraph Is Nothing Then
                    Dim i As Integer

                    For i = LBound(m_vResGraph) To UBound(m_vResGraph)
                        m_vResGraph(i).ConfidenceThreshold = Me.m_ConfidenceThreshold
                    Next i
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ConfidenceThreshold() As Double
        Get
            Return m_ConfidenceThreshold
        End Get
    End Property

    Public Property ClassCount() As Integer
        Get
            Return m_ClassCount
        End Get
        Set(ByVal Value As Integer)
            m_ClassCount = Value
        End Set
    End Property

    ''' <summary>
    ''' Removes and disposes every bar. It then leaves an empty array rather than Nothing, so
    ''' HandleCreated does not rebuild the sample bars.
    ''' </summary>
    Public Sub ClearControl()
        Dim i As Integer
        If Not Me.m_vResGraph Is Nothing Then
            For i = LBound(Me.m_vResGraph) To UBound(Me.m_vResGraph)
                Me.Controls.Remove(Me.m_vResGraph(i))
                m_vResGraph(i).Dispose()
            Next i
        End If
        ReDim m_vResGraph(-1)
        m_CurrentClassCount = 0
    End Sub

    ''' <summary>
    ''' Does nothing until a project is assigned. A null result clears all bars. bUnconfidentClass
    ''' is passed only to the first bar.
    ''' </summary>
    Public Sub ShowCscResult(ByVal pRes As CscResult, ByVal bUnconfidentClass As Boolean)
        If Me.m_CscProject Is Nothing Then
            Exit Sub
        ElseIf pRes Is Nothing Then
            ClearControl()
            Me.CscResultsGraph_Resize(Me, System.EventArgs.Empty)
        Else
            Dim lValidClassCnt As Integer = 0

            Dim lInvalidClassId As Integer
            Dim lClassId As Integer
            Dim lClassCount As Integer
            Dim idx As Integer

            ' The first final class takes bar 0 and counts as one bar. With no final class,
            ' lInvalidClassId stays 0 and bar 0 goes to a best class.
            If pRes.FinalClassCount > 0 Then
                lInvalidClassId = pRes.FinalClassId(0)
                lValidClassCnt = 1
            End If

            ' Counts the best classes other than the final class and id 0 that the project can
            ' still resolve, and stops once the count reaches m_ClassCount. With ClassCount 3 and
            ' one final class, at most two best classes are counted.
            For idx = 0 To pRes.NumberOfConfidences - 1
                lClassId = pRes.BestClassId(idx)
                If (lClassId <> lInvalidClassId) And (lClassId <> 0) Then
                    'making sure, that BestClassId represent class with valid confidence (unknown class, no-metadata or class-with-confidence)
                    'therefore ID of deleted class (which might have had metadata & confidence for changed Xdoc) could be ignored
                    Dim CscCl As CscClass
                    CscCl = Me.m_CscProject.ClassByID(lClassId)
                    If Not CscCl Is Nothing Then lValidClassCnt = lValidClassCnt + 1
                End If
                If lValidClassCnt >= Me.m_ClassCount Then Exit For
            Next idx

            ' Rebuilds with blank names and zero confidence only when the needed bar count
            ' changed; otherwise the existing bars are overwritten in place.
            If lValidClassCnt <> m_CurrentClassCount Then
                ClearControl()
                CreateResultGraphs(lValidClassCnt, False)
            End If

            lClassCount = 0

            ' A final class the project no longer resolves still gets bar 0, labelled with the
            ' "classdeleted" string.
            If lInvalidClassId > 0 Then
                m_vResGraph(0).SetClassState(pRes.Confidence(lInvalidClassId), pRes.ResultType(lInvalidClassId), bUnconfidentClass)
                Dim CscCl As CscClass
                CscCl = Me.m_CscProject.ClassByID(lInvalidClassId)
                If CscCl Is Nothing Then
                    m_vResGraph(0).ClassName = m_oResMgr.GetString("classdeleted")
                Else
                    m_vResGraph(0).ClassName = Me.m_CscProject.ClassByID(lInvalidClassId).Name
                End If
                lClassCount = 1
            End If

            ' Uses the same filter as the counting loop, so the bars are filled in the same order
            ' and number as counted.
            For idx = 0 To pRes.NumberOfConfidences - 1
                lClassId = pRes.BestClassId(idx)
                Dim CscCl As CscClass
                CscCl = Me.m_CscProject.ClassByID(lClassId)
                If (lClassId <> lInvalidClassId) And (lClassId <> 0) And (CscCl Is Nothing = False) Then
                    If lClassId <> lInvalidClassId Then
                        m_vResGraph(lClassCount).SetClassState(pRes.Confidence(lClassId), pRes.ResultType(lClassId), False)
                        If CscCl Is Nothing Then
                            m_vResGraph(lClassCount).ClassName = m_oResMgr.GetString("classdeleted")
                        Else
                            m_vResGraph(lClassCount).ClassName = Me.m_CscProject.ClassByID(lClassId).Name
                        End If
                        lClassCount = lClassCount + 1
                    End If
                End If
                ' Stops once every bar is filled: with 3 bars UBound is 2, so the loop ends when
                ' lClassCount reaches 3.
                If lClassCount > UBound(m_vResGraph) Or idx >= pRes.NumberOfConfidences Then Exit For
            Next idx

            ' New bars start at their default width, so they are stretched here to the current
            ' width.
            CscResultsGraph_Resize(Me, System.EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Before any result is shown, builds three sample bars with numbered placeholder names and
    ''' decreasing confidences.
    ''' </summary>
    Private Sub CscResultsGraph_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
        If m_vResGraph Is Nothing Then
            CreateResultGraphs(DFLT_CLASSCOUNT)
        End If
    End Sub

    Private Sub CscResultsGraph_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
    End Sub

    Private Sub CscResultsGraph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not m_vResGraph Is Nothing Then
            Dim i As Integer
            For i = LBound(m_vResGraph) To UBound(m_vResGraph)
                ' Each bar is one pixel narrower than the control.
                m_vResGraph(i).Width = Me.Width - 1
            Next i
        End If
    End Sub

    Private Sub CscResultsGraph_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CscResultsGraph_Resize(sender, e)
    End Sub

    Private Sub CscResultsGraph_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DockChanged
        CscResultsGraph_Resize(sender, e)
    End Sub

End Class
