' Wraps a host login object that the constructor creates, and logs the start and end of each call
' through ApplicationLogger. NoBoost and ShareCredentials are only stored here until Login copies
' them onto the login object, so they must be set before Login is called. RuntimeSession and
' ProcessID read straight through to that object. ValidateUser, LogError and Logout forward their
' arguments unchanged.
Imports System
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Mailroom.Logger

Public Class clsLogin
    ''' <summary>
    ''' The single host login object for this instance; every method and both read-only properties
    ''' delegate to it.
    ''' </summary>
    Dim _login As ILogin2
    Dim _NoBoost As Boolean
    Dim _ShareCredentials As Boolean
    Dim _ApplicationName As String
    Dim _Version As String


    ''' <summary>
    ''' Inverted when applied: True turns the security boost off at Login.
    ''' </summary>
    Property NoBoost() As Boolean
        Get
            Return _NoBoost
        End Get
        Set(ByVal value As Boolean)
            _NoBoost = value
        End Set
    End Property

    Property ShareCredentials() As Boolean
        Get
            Return _ShareCredentials
        End Get
        Set(ByVal value As Boolean)
            _ShareCredentials = value
        End Set
    End Property

    Property ApplicationName() As String
        Get
            Return _ApplicationName
        End Get
        Set(ByVal value As String)
            _ApplicationName = value
        End Set
    End Property

    Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property

    ReadOnly Property [RuntimeSession]() As IRuntimeSession
        Get
            Return _login.RuntimeSession
        End Get
    End Property

    ReadOnly Property ProcessID() As Integer
        Get
            Return _login.ProcessID
        End Get
    End Property
    Public Sub New()
        ApplicationLogger.LogDebug("clsLogin", "CTOR", "Initialize Login", MethodStartEnd.MethodStart)
        ' Created in the constructor, so RuntimeSession and ProcessID can be read without a null
        ' reference.
        _login = New Galtarix.Capture.DBLite.Login2
        ApplicationLogger.LogDebug("clsLogin", "CTOR", "Initialize Login", MethodStartEnd.MethodEnd)
    End Sub

    Public Sub Login()
        ApplicationLogger.LogDebug("clsLogin", "Login", "Login to KC", MethodStartEnd.MethodStart)
        ' Settings are copied at this moment; changing NoBoost or ShareCredentials afterwards does
        ' not reach the login object until Login runs again.
        _login.EnableSecurityBoost = Not Me.NoBoost
        _login.SharedUserProfileModel = Me.ShareCredentials
        ' Reporting is always disabled here, whatever the other settings are.
        _login.EnableReporting = False 'CODS#9974690 - Custom modules do not support reporting
        ApplicationLogger.LogInformation("clsLogin", "Login", String.Format("Login to KC {0}", _login.Version), MethodStartEnd.MethodStart)
        ' Passes an empty user name and password; no credentials from this class are used.
        _login.Login("", "")
        ApplicationLogger.LogInformation("clsLogin", "Login", String.Format("Login to KC {0}", _login.Version), MethodStartEnd.MethodEnd)
        ApplicationLogger.LogDebug("clsLogin", "Login", "Login to KC", MethodStartEnd.MethodEnd)
    End Sub

    Public Sub ValidateUser(uniqueId As String, showDialog As Boolean, userName As String, password As String)
        ApplicationLogger.LogDebug("clsLogin", "ValidateUser", "Validate User", MethodStartEnd.MethodStart)
        _login.ValidateUser(uniqueId, showDialog, userName, password)
        ApplicationLogger.LogDebug("clsLogin", "ValidateUser", "Validate User", MethodStartEnd.MethodEnd)
    End Sub

    Public Sub LogError(ByVal lErrCode1 As Integer, ByVal lErrCode2 As Integer, ByVal lErrCode3 As Integer, ByVal strSource As String, ByVal lLineNum As Integer, ByVal strDesc As String, ByVal bRaise As Boolean)
        ApplicationLogger.LogDebug("clsLogin", "LogError", String.Format("Writing error to KC, ErrorCode1:{0};ErrorCode2:{1};ErrorCode3:{2};Source:{3};LineNum:{4};Desc:{5}",
                                                                         lErrCode1, lErrCode2, lErrCode3, strSource, lLineNum, strDesc), MethodStartEnd.MethodStart)
        ' bRaise is passed through to the host. If the host call throws, the closing log entry
        ' below is skipped; otherwise that entry is written at error level.
        _login.LogError(lErrCode1, lErrCode2, lErrCode3, strSource, lLineNum, strDesc, bRaise)
        ApplicationLogger.LogError("clsLogin", "LogError", "Writing error to KC", MethodStartEnd.MethodEnd)
    End Sub

    Public Sub Logout()
        ApplicationLogger.LogDebug("clsLogin", "Logout", "Logout from Capture", MethodStartEnd.MethodStart)
        _login.Logout()
        ApplicationLogger.LogDebug("clsLogin", "Logout", "Logout from Capture", MethodStartEnd.MethodEnd)
    End Sub

End Class
