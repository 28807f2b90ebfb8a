' Wraps a database search dialog for COM callers and manages the ADODB connection that dialog
' searches through. Callers set the display and search properties, then call ShowDialog with a
' connection string and table name. ShowDialog stores the string, copies the settings onto a new
' frmDBLookupSQL and hands it this instance through ShowSearchDialog. DBConnection opens the
' connection lazily and reopens it whenever the stored string differs from the one the open
' connection was built from. Before each open the server kind is detected through ODBC, then
' SqlClient, unless a caller has set IsSqlServer, and CloseConnection releases the connection.
Imports ADODB
Imports System.Security.Permissions
Imports System.Runtime.InteropServices

<ComClass(DBLookupODBC.ClassId, DBLookupODBC.InterfaceId)> _
Public Class DBLookupODBC

#Region "COM GUIDs"
    ''' <summary>
    ''' Identities the ComClass attribute registers for COM; changing either stops already
    ''' registered clients from finding the class or interface.
    ''' </summary>
    Public Const ClassId As String = "0D8DC788-6B42-4eec-9D78-BC64D2A21F5C"
    Public Const InterfaceId As String = "4635C136-1495-4973-974B-3B64F93C11E6"
#End Region

    Private m_sDialogCaption As String
    Private m_sGroupBoxCaption As String
    Private m_StartColumn As Integer = 0
    Private m_MaxODBCResults As Integer = 0
    Private m_VisibleColumns As String = ""
    Private m_WildCard As Main.enumWildcard = Main.enumWildcard.WCNone
    Private m_DatabaseType As Main.enumDatabaseType = Main.enumDatabaseType.Microsoft
    Private m_DBConnection As ADODB.Connection
    ''' <summary>
    ''' Connection string the current ADODB connection was opened with; DBConnection compares it
    ''' with m_DBConnectionString to decide whether to reconnect.
    ''' </summary>
    Private m_CurrentDBConnectionString As String
    Private m_DBConnectionString As String
    ''' <summary>
    ''' Set by DBConnection after each connect attempt and cleared by CloseConnection.
    ''' </summary>
    Private m_bIsConnected As Boolean = False
    Private m_bSearchImmediately As Boolean = False
    ''' <summary>
    ''' Nothing leaves the form's own FieldValues in place, since ShowDialog copies this array only
    ''' when it is set.
    ''' </summary>
    Private m_sFieldValues() As String = Nothing
    Private m_IsSqlServer As Boolean = False
    ''' <summary>
    ''' Latched to True by the IsSqlServer setter and never cleared in this class, which turns off
    ''' automatic detection for every later connection.
    ''' </summary>
    Private m_IsSqlServerUserChanged As Boolean = False

#Region "Properties"

    Public Property StartColumn() As Integer
        Get
            Return m_StartColumn
        End Get
        Set(ByVal value As Integer)
            m_StartColumn = value
        End Set
    End Property

    Public Property MaxODBCResults() As Integer
        Get
            Return m_MaxODBCResults
        End Get
        Set(ByVal value As Integer)
            m_MaxODBCResults = value
        End Set
    End Property

    Public Property VisibleColumns() As String
        Get
            Return m_VisibleColumns
        End Get
        Set(ByVal value As String)
            m_VisibleColumns = value
        End Set
    End Property

    Public Property Wildcard() As Main.enumWildcard
        Get
            Return m_WildCard
        End Get
        Set(ByVal value As Main.enumWildcard)
            m_WildCard = value
        End Set
    End Property

    Public Property DatabaseType() As Main.enumDatabaseType
        Get
            Return m_DatabaseType
        End Get
        Set(ByVal value As Main.enumDatabaseType)
            m_DatabaseType = value
        End Set
    End Property

    Public Property SearchImmediately() As Boolean
        Get
            Return m_bSearchImmediately
        End Get
        Set(ByVal value As Boolean)
            m_bSearchImmediately = value
        End Set
    End Property

    Public Property InitialQueryVals() As String()
        Get
            Return m_sFieldValues
        End Get
        Set(ByVal value As String())
            m_sFieldValues = value
        End Set
    End Property

    Public Property DialogCaption() As String
        Get
            Return m_sDialogCaption
        End Get
        Set(ByVal value As String)
            m_sDialogCaption = value
        End Set
    End Property

    Public Property GroupBoxCaption() As String
        Get
            Return m_sGroupBoxCaption
        End Get
        Set(ByVal value As String)
            m_sGroupBoxCaption = value
        End Set
    End Property

    Public Property IsSqlServer() As Boolean
        Get
            Return m_IsSqlServer
        End Get
        Set(ByVal Value As Boolean)
            m_IsSqlServer = Value
            m_IsSqlServerUserChanged = True
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns Nothing when the connection string is empty or any step throws, otherwise whatever
    ''' ShowSearchDialog yields. The new string is only stored; an open connection is not closed
    ''' here, so the switch happens on the next DBConnection read.
    ''' </summary>
    Public Function ShowDialog(ByVal DBConnectionString As String, ByVal TableName As String) As String()

        Dim dialog = New frmDBLookupSQL()
        Dim searchResult As String() = Nothing
        If DBConnectionString = "" Then
            MessageBox.Show(My.Resources.clsDBLookupODBC_lng.EmptyConnectionString, m_sDialogCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return searchResult
        End If

        m_DBConnectionString = DBConnectionString

        Try
            ' The default dialog caption is written back into its field, so it stays in place. The
            ' default group caption is built for each call from the TableName passed in.
            If (Len(m_sDialogCaption) = 0) Then
                m_sDialogCaption = My.Resources.clsDBLookupODBC_lng.DefaultCaption
            End If

            Dim groupBoxCaption As String = m_sGroupBoxCaption
            If (Len(groupBoxCaption) = 0) Then
                groupBoxCaption = String.Format(My.Resources.clsDBLookupODBC_lng.DefaultGroupCaption, TableName)
            End If

            dialog.Caption = m_sDialogCaption
            dialog.CaptionGroupBox = groupBoxCaption
            dialog.TableName = TableName
            If (Not m_sFieldValues Is Nothing) Then
                dialog.FieldValues = m_sFieldValues
            End If
            dialog.SearchImmediately = m_bSearchImmediately
            dialog.MaxResults = m_MaxODBCResults
            dialog.VisibleColumns = m_VisibleColumns
            dialog.StartColumn = m_StartColumn
            dialog.Wildcard = m_WildCard
            dialog.DatabaseType = m_DatabaseType

            ' Passes this instance to the form; the Friend DBConnection and IsConnected members
            ' are reachable from code in the same assembly.
            searchResult = dialog.ShowSearchDialog(Me)

        Catch ex As Exception
            ' Errors are shown as a warning and swallowed, and searchResult is still Nothing in
            ' this path, so the caller gets Nothing.
            MessageBox.Show(ex.Message, m_sDialogCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return searchResult

    End Function

    Public Sub CloseConnection()
        If Not m_DBConnection Is Nothing Then
            ' State 1 is the ADODB open state; a connection object in any other state stays in the
            ' field, though m_bIsConnected still becomes False.
            If m_DBConnection.State = 1 Then
                m_DBConnection.Close()
                m_DBConnection = Nothing
            End If
        End If
        m_bIsConnected = False
    End Sub

    Friend ReadOnly Property IsConnected() As Boolean
        Get
            Return m_bIsConnected
        End Get
    End Property

    ''' <summary>
    ''' Reconnects when no connection exists or the string has changed. Example: a first read after
    ''' ShowDialog with "DSN=A" opens A; a later ShowDialog with "DSN=B" makes the strings differ,
    ''' so the next read closes A and opens B. A failed open returns Nothing and the next read tries
    ''' again.
    ''' </summary>
    Friend ReadOnly Property DBConnection() As ADODB.Connection
        Get
            'Aktive Connection ?
            If (m_DBConnection Is Nothing) Or (m_CurrentDBConnectionString <> m_DBConnectionString) Then
                GetDatabaseConnection()
                If (m_DBConnection Is Nothing) Then
                    m_bIsConnected = False
                Else
                    m_bIsConnected = True
                End If
            End If
            Return m_DBConnection
        End Get
    End Property

    ''' <summary>
    ''' Always closes the previous connection first, so at most one ADODB connection is held. On
    ''' failure the field is left Nothing, and only that Nothing tells callers the open failed.
    ''' </summary>
    Private Sub GetDatabaseConnection()

        'Connection schließen
        CloseConnection()

        ' The field is passed ByRef, so m_IsSqlServerUserChanged stays unset and detection runs
        ' for every connection until a caller sets IsSqlServer.
        If m_IsSqlServerUserChanged = False Then
            ' IsOdbcConnection sets m_IsSqlServer itself, True only when the ODBC source reports
            ' Microsoft SQL Server or Oracle; if the ODBC open fails, a SqlClient open test
            ' decides instead.
            Dim odbcDetected = IsOdbcConnection(m_DBConnectionString, m_IsSqlServer)
            If Not odbcDetected Then
                m_IsSqlServer = IsSqlConnection(m_DBConnectionString)
            End If
        End If
        Try
            m_DBConnection = New ADODB.Connection
            m_DBConnection.ConnectionString = m_DBConnectionString
            m_CurrentDBConnectionString = m_DBConnectionString
            m_DBConnection.Open()
        Catch ex As Exception
            m_DBConnection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Drops every segment whose lowercased text contains "provider" or "driver", anywhere in key
    ''' or value, then reports whether SqlClient can open the rest. Example: "Provider=SQLOLEDB;Data
    ''' Source=srv;Initial Catalog=db" becomes "Data Source=srv;Initial Catalog=db;". Any error,
    ''' including a bad string, gives False, and Finally disposes the test connection.
    ''' </summary>
    Private Shared Function IsSqlConnection(ByVal connectionString As String) As Boolean

        Dim conn = New SqlClient.SqlConnection

        Try
            Dim connectionStringParts As String()
            Dim shortConnect = String.Empty
            connectionStringParts = connectionString.Split(New Char(0) {";"c})
            For i = 0 To connectionStringParts.Count - 1
                Dim toCheck As String = connectionStringParts(i).ToLower()
                If Not toCheck.Contains("provider") AndAlso Not toCheck.Contains("driver") Then
                    shortConnect += connectionStringParts(i) + ";"
                End If
            Next

            conn.ConnectionString = shortConnect
            conn.Open()
            Return True
        Catch ex As Exception
            Return False
        Finally
            conn.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Rewrites the string into ODBC keywords, opens it and reads the product name the driver
    ''' reports. Example: "Driver={SQL Server};Server=s;User ID=u;Password=p" becomes "Driver={SQL
    ''' Server};Server=s;UID=u;pwd=p;". A trailing ";" in the input leaves an empty last segment,
    ''' which adds an extra ";". Returns False on any error, with isSqlServer left False.
    ''' </summary>
    Private Shared Function IsOdbcConnection(ByVal connectionString As String, ByRef isSqlServer As Boolean) As Boolean
        isSqlServer = False
        Dim conn = New System.Data.Odbc.OdbcConnection

        Try
            Dim connectionStringParts As String()
            Dim shortConnect = String.Empty
            connectionStringParts = connectionString.Split(New Char(0) {";"c})
            For i = 0 To connectionStringParts.Count - 1
                Dim toCheck As String = connectionStringParts(i).ToLower()
                If toCheck.Contains("user id") Then
                    ' Splitting at the first "=" only keeps any "=" inside the value; a matching
                    ' segment with no "=" has no second element, which throws and makes the method
                    ' return False.
                    Dim uid As String = connectionStringParts(i).Split(New Char(0) {"="c}, 2)(1).Trim()
                    shortConnect += "UID=" + uid + ";"
                ElseIf toCheck.Contains("password") Then
                    Dim pwd As String = connectionStringParts(i).Split(New Char(0) {"="c}, 2)(1).Trim()
                    shortConnect += "pwd=" + pwd + ";"
                Else
                    shortConnect += connectionStringParts(i) + ";"
                End If
            Next

            conn.ConnectionString = shortConnect
            conn.Open()
            ' The DataSourceInformation schema collection has one row whose DataSourceProductName
            ' holds the server's product name.
            Dim serverType As String = conn.GetSchema("DataSourceInformation").Rows(0)("DataSourceProductName").ToString()
            ' An Oracle source also sets the flag True.
            isSqlServer = (serverType = "Microsoft SQL Server") OrElse (serverType = "Oracle")
            conn.Close()
            Return True
        Catch ex As Exception
            Return False
        Finally
            conn.Dispose()
        End Try

    End Function

End Class

Namespace My.Resources
    ''' <summary>
    '''   A strongly-typed resource class, for looking up localized strings, etc.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class clsDBLookupODBC_lng
        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Created on first use and then kept in resourceMan for every later lookup.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DatabaseDialog.clsDBLookupODBC_lng", GetType(clsDBLookupODBC_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                ' While this is Nothing, GetString uses the current thread's CurrentUICulture.
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property DefaultCaption() As String
            Get
                Return ResourceManager.GetString("DefaultCaption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultGroupCaption() As String
            Get
                Return ResourceManager.GetString("DefaultGroupCaption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmptyConnectionString() As String
            Get
                Return ResourceManager.GetString("EmptyConnectionString", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoDBConnection() As String
            Get
                Return ResourceManager.GetString("NoDBConnection", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
