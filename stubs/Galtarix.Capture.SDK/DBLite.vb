' Stand-in for Galtarix.Capture.DBLite.Login2 of the capture host's runtime SDK: a module's login to the host. Login
' checks that the host is installed; ValidateUser logs the user (the Windows user where none is given) in to the module
' whose ID it gets: the module's process, registered with the host when first met, and a runtime session for it.
' LogError writes to the host's error log (<server path>\Logs\Errors.txt) and, where asked, throws the error.
Imports System.IO
Imports Galtarix.Capture.SDK
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.SDK.Host

Namespace Galtarix.Capture.DBLite

    Public Class Login2
        Implements ILogin2

        Private _loggedIn As Boolean
        Private _session As RuntimeSession
        Private _processId As Integer

        Public Property EnableSecurityBoost As Boolean Implements ILogin2.EnableSecurityBoost
        Public Property SharedUserProfileModel As Boolean Implements ILogin2.SharedUserProfileModel
        Public Property EnableReporting As Boolean Implements ILogin2.EnableReporting

        Public ReadOnly Property Version As String Implements ILogin2.Version
            Get
                Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Galtarix.SDK.CaptureInfo.CaptureInfo.RegistryKey)
                    Return If(key Is Nothing, "", CStr(key.GetValue("CurrentVersion", "")))
                End Using
            End Get
        End Property

        Public Sub Login(userName As String, password As String) Implements ILogin2.Login
            Dim serverPath As String = CaptureHost.ServerPath
            If serverPath = "" OrElse Not Directory.Exists(serverPath) Then Throw New COMException("The capture host's server path '" & serverPath & "' cannot be reached.")
            _loggedIn = True
        End Sub

        Public Sub ValidateUser(uniqueId As String, showDialog As Boolean, userName As String, password As String) Implements ILogin2.ValidateUser
            If Not _loggedIn Then Throw New COMException("Login must come before ValidateUser.")
            If String.IsNullOrEmpty(uniqueId) Then Throw New COMException("No module ID was given.")
            If _session IsNot Nothing Then _session.Dispose()
            _processId = CaptureHost.ProcessOf(uniqueId)
            _session = New RuntimeSession(_processId, If(String.IsNullOrEmpty(userName), Environment.UserName, userName))
        End Sub

        Public Sub LogError(errorCode1 As Integer, errorCode2 As Integer, errorCode3 As Integer, source As String, lineNumber As Integer, description As String, raise As Boolean) Implements ILogin2.LogError
            Dim logs As String = Path.Combine(CaptureHost.ServerPath, "Logs")
            Directory.CreateDirectory(logs)
            File.AppendAllText(Path.Combine(logs, "Errors.txt"), String.Format("{0:yyyy-MM-dd HH:mm:ss}" & vbTab & "{1}" & vbTab & "{2}" & vbTab & "{3}" & vbTab & "{4}" & vbTab & "{5}" & vbTab & "{6}" & vbTab & "{7}" & Environment.NewLine,
                                                                                DateTime.Now, errorCode1, errorCode2, errorCode3, source, lineNumber, description, If(_session Is Nothing, "", _session.User)))
            If raise Then Throw New COMException(description, If(errorCode1 <> 0, errorCode1, &H80004005))
        End Sub

        Public Sub Logout() Implements ILogin2.Logout
            If _session IsNot Nothing Then _session.Dispose()
            _session = Nothing
            _loggedIn = False
        End Sub

        Public ReadOnly Property RuntimeSession As IRuntimeSession Implements ILogin2.RuntimeSession
            Get
                Return _session
            End Get
        End Property

        Public ReadOnly Property ProcessID As Integer Implements ILogin2.ProcessID
            Get
                Return _processId
            End Get
        End Property

    End Class

End Namespace
