' Holds the settings for reaching a remote fuzzy database: server name, port, connection mode,
' instance and network credentials. The constructor fills every field, and each property then
' reads or replaces one field directly, with no checks and no effect on the others.
Imports Galtarix.Cascade.Project

Public Class FuzzyDatabaseHost
    Private _serverName As String
    Private _port As Integer
    Private _type As CscRemoteFuzzyDBMode
    Private _instance As String
    Private _credentials As CscNetworkCredential

    ''' <summary>
    ''' No argument is checked, so a Nothing name or credentials, or a zero port, is stored exactly
    ''' as given.
    ''' </summary>
    Public Sub New(ServerName As String, Port As Integer, Type As CscRemoteFuzzyDBMode, Instance As String, credentials As CscNetworkCredential)
        _serverName = ServerName
        _port = Port
        _type = Type
        _instance = Instance
        _credentials = credentials
    End Sub

    Public Property Credentials As CscNetworkCredential
        Get
            Return _credentials
        End Get
        Set
            _credentials = Value
        End Set
    End Property

    Public Property ServerName As String
        Get
            Return _serverName
        End Get
        Set(ByVal value As String)
            _serverName = value
        End Set
    End Property

    Public Property Port As Integer
        Get
            Return _port
        End Get
        Set(ByVal value As Integer)
            _port = value
        End Set
    End Property

    Public Property Type As CscRemoteFuzzyDBMode
        Get
            Return _type
        End Get
        Set(ByVal value As CscRemoteFuzzyDBMode)
            _type = value
        End Set
    End Property

    Public Property Instance As String
        Get
            Return _instance
        End Get
        Set(ByVal value As String)
            _instance = value
        End Set
    End Property
End Class
