' Shows classification results in an error-matrix ActiveX control alongside a companion result
' control, and forwards clicks on matrix boxes to the host. DisplayErrorMatrix must run first. It
' binds both controls to the project and root document node, then stores the training-set flag and
' the companion's current view index. Box clicks are re-raised as BoxClicked carrying those stored
' values with the matrix itself. Clear, RefreshResultMatrix, UpdateViews and GetSelectedViewIndex
' pass straight through to the companion control.
Imports Galtarix.Cascade.Project
Imports AxCscErrorMatrix = Galtarix.Cascade.Stat.AxCscErrorMatrix
Public Class ctlResultMatrix
#Region "HelpInfo"
    ''' <summary>
    ''' Context id that InternalShowHelp passes to the web help call.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 6501
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Member Variables "
    Private m_oProject As Cascade.Project.CscProject
    Private m_bIsTrainingSet As Boolean
    ''' <summary>
    ''' Captured once in DisplayErrorMatrix; before that call, a box click reports False and 0 for
    ''' these.
    ''' </summary>
    Private m_SelectedViewIndex As Integer
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Event payload: source and classified class ids of the clicked box, the matrix control, the
    ''' mouse button, and the stored training-set flag and view index.
    ''' </summary>
    Public Class BoxClickArgs
        Public SrcClassId As Integer
        Public ClsClassId As Integer
        Public ResMatrix As AxCscErrorMatrix
        Public MouseButton As Integer
        Public SelectedViewIndex As Integer
        Public IsTrainingSet As Boolean
        Public Sub New(ByVal pSrcClassId As Integer, ByVal pClsClassid As Integer, ByVal pResMatrix As AxCscErrorMatrix, ByVal lMouseButton As Integer, ByVal bIsTrainingSet As Boolean, ByVal lSelectedViewIndex As Integer)
            SrcClassId = pSrcClassId
            ClsClassId = pClsClassid
            ResMatrix = pResMatrix
            MouseButton = lMouseButton
            IsTrainingSet = bIsTrainingSet
            SelectedViewIndex = lSelectedViewIndex
        End Sub
    End Class
#End Region

#Region " Public Functions "
    Public Delegate Sub BoxClickedEventHandler(ByVal e As BoxClickArgs)

    Public Event BoxClicked As BoxClickedEventHandler
    Public Sub Clear()
        Try
            CscErrorMatrix1.Clear()
        Catch ex As AxHost.InvalidActiveXStateException
            ' The matrix's ActiveX control is not there (not installed, or not created, as under Mono): nothing of it
            ' to clear, and the result control is still cleared.
        End Try
        CtlResultMatrixControl1.Clear()
    End Sub

    Friend Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, _
                                    "ProjectBuilder", _
                                    Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), _
                                    "HelpRootPath", _
                                    m_IOEM.MsgBoxTitle)
    End Sub

    ''' <summary>
    ''' Hierarchical mode is set before Display so the matrix builds its cells with it. Display runs
    ''' before Initialize because the companion control is handed the already filled matrix.
    ''' </summary>
    Public Sub DisplayErrorMatrix(ByVal RootDoc As CscDocNode, ByVal Proj As CscProject, ByVal SpeedPerDoc As Single, ByVal bUseHierarchicalClassification As Boolean, ByVal bIsTrainingSet As Boolean)
        m_oProject = Proj

        CscErrorMatrix1.UseHierarchicalClassification = bUseHierarchicalClassification
        'need to run even simulation otherwise diagonals will NOT display correctly.
        CscErrorMatrix1.Display(m_oProject, RootDoc)
        CtlResultMatrixControl1.Initialize(RootDoc, Proj, CscErrorMatrix1, SpeedPerDoc)
        m_bIsTrainingSet = bIsTrainingSet
        ' A snapshot: later view changes in the companion control, including through UpdateViews,
        ' are not reflected in BoxClickArgs until DisplayErrorMatrix runs again.
        m_SelectedViewIndex = CtlResultMatrixControl1.GetSelectedViewIndex()
    End Sub

    Public Sub RefreshResultMatrix()
        CtlResultMatrixControl1.RefreshRM()
    End Sub

    Public Sub UpdateViews(ByVal oProject As Cascade.Project.CscProject, ByVal ViewOptions As Collection)
        CtlResultMatrixControl1.UpdateViews(oProject, ViewOptions)
    End Sub

    Public Function GetSelectedViewIndex() As Integer
        Return CtlResultMatrixControl1.GetSelectedViewIndex
    End Function

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' An exception thrown by any BoxClicked handler is caught here. The cursor is reset to the
    ''' default and the error is shown in a dialog instead of propagating back into the ActiveX
    ''' event.
    ''' </summary>
    Private Sub CscErrorMatrix1_BoxClicked(ByVal sender As System.Object, ByVal e As Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxClickedEvent) Handles CscErrorMatrix1.BoxClicked
        Try
            RaiseEvent BoxClicked(New BoxClickArgs(e.srcClassId, e.clsClassId, CscErrorMatrix1, e.mouseButton, m_bIsTrainingSet, m_SelectedViewIndex))
        Catch excpt As Exception
            Me.Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(excpt, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicks on matrix boxes are received but produce no event.
    ''' </summary>
    Private Sub CscErrorMatrix1_BoxDblClicked(ByVal sender As System.Object, ByVal e As Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxDblClickedEvent) Handles CscErrorMatrix1.BoxDblClicked
    End Sub

#End Region

End Class
