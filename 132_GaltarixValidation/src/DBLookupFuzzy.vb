Imports Galtarix.Cascade.Project
Imports System.Resources
Imports Application = System.Windows.Forms.Application
Imports Galtarix.Cascade.TableLoc

''' <summary>
''' All settings are shared, so a value set before one ShowDialog call is still in force for every
''' later call until it is changed.
''' </summary>
Public Class DBLookupFuzzy

    Private Shared m_QueryEvalMode As CscQueryEvalMode = CType(1, CscQueryEvalMode)
    Private Shared m_StartColumn As Integer = 0
    Private Shared m_VisibleColumns As String = ""

    Private Shared m_bIsConnected As Boolean = False


    Private Shared m_CurrentDBConnectionString As String

    Private Shared m_DBConnectionString As String

    Private Shared m_bSearchImmediately As Boolean = False

    ''' <summary>
    '''     Holds values which are assigned to the edit fields in the search mask
    ''' </summary>
    Private Shared m_sFieldValues() As String = Nothing

    Private Shared m_sDialogCaption As String = ""
    Private Shared m_sGroupBoxCaption As String = ""
    Private Shared m_bSearchAsYouType As Boolean = False

    ''' <summary>
    ''' Occurs when the help button of the the form is clicked
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Event HelpCalled(ByVal HelpID As Integer)

    Public Shared Property QueryEvalMode() As CscQueryEvalMode
        Get
            Return m_QueryEvalMode
        End Get
        Set(ByVal value As CscQueryEvalMode)
            m_QueryEvalMode = value
        End Set
    End Property

    Public Shared Property StartColumn() As Integer
        Get
            Return m_StartColumn
        End Get
        Set(ByVal value As Integer)
            m_StartColumn = value
        End Set
    End Property

    Public Shared Property VisibleColumns() As String
        Get
            Return m_VisibleColumns
        End Get
        Set(ByVal value As String)
            m_VisibleColumns = value
        End Set
    End Property

    Public Shared Property SearchAsYouType() As Boolean
        Get
            Return m_bSearchAsYouType
        End Get
        Set(ByVal value As Boolean)
            m_bSearchAsYouType = value
        End Set
    End Property

    Public Shared Property SearchImmediately() As Boolean
        Get
            Return m_bSearchImmediately
        End Get
        Set(ByVal value As Boolean)
            m_bSearchImmediately = value
        End Set
    End Property

    'Documentation is Shown in clsDBLookup_Doc.bas
    Public Shared Property InitialQueryVals() As String()
        Get
            Return m_sFieldValues
        End Get
        Set(ByVal value() As String)
            m_sFieldValues = value
        End Set
    End Property

    'Documentation is Shown in clsDBLookup_Doc.bas
    ''' <summary>Set or get the caption of the search mask
    ''' </summary>
    Public Shared Property DialogCaption() As String
        Get
            Return m_sDialogCaption
        End Get
        Set(ByVal value As String)
            m_sDialogCaption = value
        End Set
    End Property

    'Documentation is Shown in clsDBLookup_Doc.bas
    Public Shared Property GroupBoxCaption() As String
        Get
            Return m_sGroupBoxCaption
        End Get
        Set(ByVal value As String)
            m_sGroupBoxCaption = value
        End Set
    End Property

    ''' <summary>
    ''' Passes the form's help request on as this class's shared event with the fixed topic 4012, so
    ''' callers subscribe once on the class rather than on each form.
    ''' </summary>
    Private Shared Sub HelpHandler()
        RaiseEvent HelpCalled(4012)
    End Sub


    'Documentation is Shown in clsDBLookup_Doc.bas
    ''' <summary>
    '''     Shows the search mask of the current connection, on which a search
    '''     is executed.
    ''' </summary>
    ''' <param name="DB">Type : CscDatabase: The selected database</param>
    ''' <returns>Returns the selected value.</returns>
    ''' <remarks>
    ''' May throw exceptions
    ''' </remarks>
    Public Shared Function ShowDialog(ByVal DB As CscDatabase, ByVal nMaxResults _
                                             As Integer) As String()
        ' Uses nMaxResults as both the search limit and the display limit, with no step display,
        ' no precision optimization and a minimum query size of 1. For example, ShowDialog(db, 50)
        ' finds and shows up to 50 results.
        Return ShowDialog(DB, nMaxResults, False, False, nMaxResults, 1)
    End Function

    'Documentation is Shown in clsDBLookup_Doc.bas
    ''' <summary>
    '''     Shows the search mask of the current connection, on which a search
    '''     is executed.
    ''' </summary>
    ''' <param name="DB">Type : CscDatabase: The selected database</param>
    ''' <returns>Returns the selected value.</returns>
    ''' <remarks>
    ''' Errors are shown in a message box.
    ''' </remarks>
    Public Shared Function ShowDialog(ByVal DB As CscDatabase, ByVal nMaxResults _
                                          As Integer, ByVal showResultsByStep As Boolean, _
                                          ByVal optimizeForPrecision As Boolean, _
                                          ByVal nMaxDisplayResults As Integer, ByVal MinQuerySizeToSearch As Integer) As String()
        Dim frm As frmDBLookup = New frmDBLookup()
        AddHandler frm.HelpCalled, AddressOf HelpHandler
        ShowDialog = Nothing
        Try
            ' Len treats Nothing as 0, so a caption that is unset or empty gets the default. The
            ' default is stored in the shared field and therefore stays for later calls.
            If (Len(m_sDialogCaption) = 0) Then
                m_sDialogCaption = My.Resources.clsDBLookupFuzzy_lng.DefaultCaption
            End If

            ' While GroupBoxCaption is empty, the group caption is built from this database's name.
            Dim sGroupBoxCaption As String = m_sGroupBoxCaption
            If (Len(sGroupBoxCaption) = 0) Then
                ' If DB is Nothing, DB.Name throws here. The catch below shows the message box and
                ' the function returns Nothing.
                sGroupBoxCaption = String.Format(My.Resources.clsDBLookupFuzzy_lng.DefaultGroupCaption, DB.Name)
            End If

            frm.Caption = m_sDialogCaption
            frm.CaptionGroupBox = sGroupBoxCaption
            frm.FieldValues = m_sFieldValues
            frm.SearchImmediately = m_bSearchImmediately
            frm.SearchAsYouType = m_bSearchAsYouType
            frm.MaxResults = nMaxResults
            frm.MaxDisplayResults = nMaxDisplayResults
            frm.ShowResultsByStep = showResultsByStep
            frm.OptimizeForPrecision = optimizeForPrecision
            frm.MinQuerySizeToSearch = MinQuerySizeToSearch
            frm.QueryEvalMode = m_QueryEvalMode
            frm.StartColumn = m_StartColumn
            frm.VisibleColumns = m_VisibleColumns

            ' Stays Nothing when any step above throws, so callers must check for Nothing before
            ' using the result.
            ShowDialog = frm.ShowSearchDialog(DB)
        Catch e As Exception
            MessageBox.Show(e.Message, m_sDialogCaption, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation)
        End Try
    End Function


End Class
