''' <summary>
''' This class holds the batch manager's user, station and site information.
''' </summary>
Public Class BatchManagerInfo
    ''' <summary>
    ''' All six fields start as String.Empty, so the read-only properties return an empty string
    ''' rather than Nothing until the matching setter runs.
    ''' </summary>
    Private _windowsUserName As String = String.Empty
    Private _userName As String = String.Empty
    Private _userID As String = String.Empty
    Private _stationID As String = String.Empty
    Private _siteID As String = String.Empty
    Private _siteName As String = String.Empty

    Public ReadOnly Property UserName() As String
        Get
            Return _userName
        End Get
    End Property

    ''' <summary>
    ''' The setters are Friend, so only code in this assembly can fill the object, while other
    ''' callers see read-only properties. Each setter logs the new value at debug level before
    ''' storing it, and overwrites any previous value without checks.
    ''' </summary>
    Friend Sub SetUserName(ByVal sValue As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(BatchManagerInfo), NameOf(SetUserName),
                                       $"UserName: {sValue}", Mailroom.Logger.MethodStartEnd.None)
        _userName = sValue
    End Sub

    Public ReadOnly Property UserID() As String
        Get
            Return _userID
        End Get
    End Property

    ''' <summary>
    ''' Stores the value as given, with no trimming or validation; passing Nothing makes UserID
    ''' return Nothing.
    ''' </summary>
    Friend Sub SetUserID(sValue As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(BatchManagerInfo), NameOf(SetUserID),
                                       $"UserID: {sValue}", Mailroom.Logger.MethodStartEnd.None)
        _userID = sValue
    End Sub

    Public ReadOnly Property WindowsUserName() As String
        Get
            Return _windowsUserName
        End Get
    End Property

    Friend Sub SetWindowsUserName(ByVal sValue As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(BatchManagerInfo), NameOf(SetWindowsUserName),
                                       $"WindowsUserName: {sValue}", Mailroom.Logger.MethodStartEnd.None)
        _windowsUserName = sValue
    End Sub

    Public ReadOnly Property StationID() As String
        Get
            Return _stationID
        End Get
    End Property

    ''' <summary>
    ''' This StationID is independent of the registry-backed ACApplication.StationID; nothing in
    ''' this class reads or syncs the two.
    ''' </summary>
    Friend Sub SetStationID(value As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(BatchManagerInfo), NameOf(SetStationID),
                                       $"StationID: {value}", Mailroom.Logger.MethodStartEnd.None)
        _stationID = value
    End Sub

    Public ReadOnly Property SiteID() As String
        Get
            Return _siteID
        End Get
    End Property

    Friend Sub SetSiteID(value As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(BatchManagerInfo), NameOf(SetSiteID),
                                       $"SiteID: {value}", Mailroom.Logger.MethodStartEnd.None)
        _siteID = value
    End Sub

    Public ReadOnly Property SiteName() As String
        Get
            Return _siteName
        End Get
    End Property

    ''' <summary>
    ''' Like the other setters, this writes the value in plain text to the debug log, so the log
    ''' records user, station and site identity.
    ''' </summary>
    Friend Sub SetSiteName(value As String)
        Mailroom.Logger.ApplicationLogger.LogDebug(NameOf(BatchManagerInfo), NameOf(SetSiteName),
                                       $"SiteName: {value}", Mailroom.Logger.MethodStartEnd.None)
        _siteName = value
    End Sub
End Class
