Imports Galtarix.Cascade.Project
Imports System.Resources
Imports Application = System.Windows.Forms.Application
Imports Galtarix.Cascade.TableLoc

''' <summary>
''' Every setting is shared and kept between calls, so callers should set all values they rely on
''' before each ShowDialog.
''' </summary>
Public Class DBLookupSQL
    ''' <summary>
    '''     Holds the column which should start to be visible in the search dialog.
    ''' </summary>
    Private Shared m_StartColumn As String = String.Empty
    Private Shared m_MaxResults As Integer = 0
    Private Shared m_InvisibleColumns As String = ""
    Private Shared m_WildCard As enumWildcard = enumWildcard.WCNone
    Private Shared m_DatabaseType As enumDatabaseType = enumDatabaseType.Microsoft
    ''' <summary>True, if the search is started immediately
    ''' </summary>
    Private Shared m_bSearchImmediately As Boolean = False

    ''' <summary>Flag, if we can have multiple choice for the selection of the results</summary>
    Private Shared m_bAllowMultiselect As Boolean = False

    Private Shared m_sDialogCaption As String
    Private Shared m_sGroupBoxCaption As String

    Private Shared m_Database As CscDatabase

    ''' <summary>
    '''     Holds values which are assigned to the edit fields in the search mask
    ''' </summary>
    Private Shared m_sFieldValues As Dictionary(Of String, String) = Nothing

    ''' <summary>
    ''' Occurs when the help button of the the form is clicked
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Event HelpCalled(ByVal helpID As Integer)

    ''' <summary>
    ''' Occures if the query not should execute because of connection or DBQuery problems
    ''' </summary>
    Public Shared Event QueryErrorOccurred(ByVal sErrorLog As String)
    ''' <summary>
    ''' Get set the column, which should start to be visible in the search dialog
    ''' </summary>
    Public Shared Property StartColumn() As String
        Get
            Return m_StartColumn
        End Get
        Set(ByVal value As String)
            m_StartColumn = value
        End Set
    End Property

    Public Shared Property MaxResults() As Integer
        Get
            Return m_MaxResults
        End Get
        Set(ByVal value As Integer)
            m_MaxResults = value
        End Set
    End Property

    Public Shared Property InvisibleColumns() As String
        Get
            Return m_InvisibleColumns
        End Get
        Set(ByVal value As String)
            m_InvisibleColumns = value
        End Set
    End Property

    Public Shared Property Wildcard() As enumWildcard
        Get
            Return m_WildCard
        End Get
        Set(ByVal value As enumWildcard)
            m_WildCard = value
        End Set
    End Property

    Public Shared Property DatabaseType() As enumDatabaseType
        Get
            Return m_DatabaseType
        End Get
        Set(ByVal value As enumDatabaseType)
            m_DatabaseType = value
        End Set
    End Property

    Public Shared Property AllowMultiselect() As Boolean
        Get
            Return m_bAllowMultiselect
        End Get
        Set(ByVal value As Boolean)
            m_bAllowMultiselect = value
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

    Public Shared Property Database() As CscDatabase
        Get
            Return m_Database
        End Get
        Set(ByVal value As CscDatabase)
            m_Database = value
        End Set
    End Property

    Public Shared Property InitialQueryVals() As Dictionary(Of String, String)
        Get
            Return m_sFieldValues
        End Get
        Set(ByVal Value As Dictionary(Of String, String))
            m_sFieldValues = Value
        End Set
    End Property


    'Sets or returns the caption of the search mask
    Public Shared Property DialogCaption() As String
        Get
            Return m_sDialogCaption
        End Get
        Set(ByVal Value As String)
            m_sDialogCaption = Value
        End Set
    End Property

    'Documentation is Shown in clsDBLookupODBC_Doc.bas
    Public Shared Property GroupBoxCaption() As String
        Get
            Return m_sGroupBoxCaption
        End Get
        Set(ByVal Value As String)
            m_sGroupBoxCaption = Value
        End Set
    End Property

    ''' <summary>
    ''' Forwards the form's query error text unchanged as this class's shared event.
    ''' </summary>
    Private Shared Sub QueryErrorHandler(ByVal sErrorLog As String)
        RaiseEvent QueryErrorOccurred(sErrorLog)
    End Sub
    Private Shared Sub HelpHandler()
        ' Raises the fixed help topic 4010 for the SQL search.
        RaiseEvent HelpCalled(4010)
    End Sub

    ''' <summary>
    ''' Returns Nothing without opening the form when Database is not set; otherwise it returns the
    ''' form's result list.
    ''' </summary>
    Public Shared Function ShowDialog() As List(Of String())
        Dim frm As frmDBLookupSQL = New frmDBLookupSQL()

        'Raise the help event again, script users wants to use it.
        AddHandler frm.HelpCalled, AddressOf HelpHandler
        AddHandler frm.QueryErrorOccurred, AddressOf QueryErrorHandler

        ShowDialog = Nothing

        If Database Is Nothing Then
            ' The default caption is applied only after this check, so this box uses whatever
            ' caption was set, possibly none.
            MessageBox.Show(My.Resources.clsDBLookupODBC_lng.EmptyConnectionString, m_sDialogCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Function
        End If

        Try
            If (Len(m_sDialogCaption) = 0) Then
                m_sDialogCaption = My.Resources.clsDBLookupODBC_lng.DefaultCaption
            End If

            Dim sGroupBoxCaption As String = m_sGroupBoxCaption
            If (Len(sGroupBoxCaption) = 0) Then
                sGroupBoxCaption = String.Format(My.Resources.clsDBLookupODBC_lng.DefaultGroupCaption, Database.Name)
            End If

            frm.Caption = m_sDialogCaption
            frm.CaptionGroupBox = sGroupBoxCaption
            frm.TableName = Database.Name

            ' When no initial values are set, the form's own FieldValues are left as they are.
            If m_sFieldValues IsNot Nothing Then frm.FieldValues = m_sFieldValues
            frm.SearchImmediately = m_bSearchImmediately
            frm.AllowMultiselect = AllowMultiselect
            frm.MaxResults = m_MaxResults
            frm.InvisibleColumns = m_InvisibleColumns
            frm.StartColumn = m_StartColumn
            frm.Wildcard = m_WildCard
            frm.DatabaseType = m_DatabaseType

            ' All state here is shared, so this instance carries no settings of its own. Through
            ' it the form sees the same shared values set above.
            Dim clsDBLook As DBLookupSQL = New DBLookupSQL

            ShowDialog = frm.ShowSearchDialog(clsDBLook)
        Catch e As Exception
            ' Only the message is passed on. The original exception type and stack trace are not
            ' kept, so callers can only catch Exception.
            Throw New Exception(e.Message)
        End Try

        Return ShowDialog
    End Function

End Class
