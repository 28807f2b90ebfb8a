' Reads the capture product's installation settings from the registry and works out which release
' is installed. The shared constructor seeds CurrentCaptureVersion from the registry
' CurrentVersion string. It then raises that value to the highest version found among a fixed list
' of DLLs in the ExePath folder, and every version flag and CaptureVersion compare against the
' stored result. Each string property tries the plain registry path first and falls back to the
' Wow6432Node path, returning Nothing when neither key exists. ConfigPath and LogsPath are built
' on ServerPath.
Imports Microsoft.Win32
Imports System.IO
Imports Galtarix.Mailroom.Logger

Public Class AscentInfo

    Public Const HKLM_REG_ROOT_ASCENT As String = "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"
    ''' <summary>
    ''' The Wow6432Node path is the 32-bit registry view as seen from a 64-bit process, so settings
    ''' written by a 32-bit installer are still found.
    ''' </summary>
    Public Const HKLM_REG_ROOT_ASCENT_X64 As String = "SOFTWARE\Wow6432Node\Galtarix Image Products\Ascent Capture\3.0"

    ''' <summary>
    ''' Ordinals rise in release order, starting at -1 for no supported release.
    ''' </summary>
    Public Enum AvailableCaptureVersion
        None = -1
        AC70 = 0
        AC75 = 1
        KC8 = 2
        KC9 = 3
        KC10 = 4
    End Enum

    ''' <summary>
    ''' Assigned only in the shared constructor, before any property can run, so every version check
    ''' reads the same merged value.
    ''' </summary>
    Private Shared ReadOnly CurrentCaptureVersion As Version

    Public Shared ReadOnly Property StationID() As String
        Get
            ' When the first key exists, its value is returned and the second path is never tried.
            ' A key that lacks the value yields "" rather than Nothing, and the Finally disposes
            ' whichever key was opened last.
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If key IsNot Nothing Then
                    Return key.GetValue("StationID", "")
                End If
                key = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                If key IsNot Nothing Then
                    Return key.GetValue("StationID", "")
                End If
            Finally
                If key IsNot Nothing Then
                    key.Dispose()
                End If
            End Try
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property CurrentVersion() As String
        Get
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If key IsNot Nothing Then
                    Return key.GetValue("CurrentVersion", "")
                End If
                key = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                If key IsNot Nothing Then
                    Return key.GetValue("CurrentVersion", "")
                End If
            Finally
                If key IsNot Nothing Then
                    key.Dispose()
                End If
            End Try
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property CaptureVersion() As AvailableCaptureVersion
        Get
            ' Mapping example: 7.4 gives AC70 and 7.5 gives AC75. Any major above 10 falls through
            ' to KC10 at the end.
            If CurrentCaptureVersion.Major < 7 Then
                Return AvailableCaptureVersion.None
            End If
            If CurrentCaptureVersion.Major = 7 Then
                If CurrentCaptureVersion.Minor < 5 Then
                    Return AvailableCaptureVersion.AC70
                Else
                    Return AvailableCaptureVersion.AC75
                End If
            ElseIf CurrentCaptureVersion.Major = 8 Then
                Return AvailableCaptureVersion.KC8
            ElseIf CurrentCaptureVersion.Major = 9 Then
                Return AvailableCaptureVersion.KC9
            ElseIf CurrentCaptureVersion.Major = 10 Then
                Return AvailableCaptureVersion.KC10
            End If

            Return AvailableCaptureVersion.KC10
        End Get
    End Property

    Public Shared ReadOnly Property KC10_2Sp1DocPageCountEnabled() As Boolean
        Get
            ' check for KC 10.?Sp?Fp? (without FP1) with necessary dblite build 861
            ' get the current dblite file version information
            If CurrentCaptureVersion >= New Version(10, 2, 1, 4) Then
                Return True
            End If
            Dim dbliteLocation As String = Path.Combine(AscentInfo.ExePath, "dblite.dll")
            If Not File.Exists(dbliteLocation) Then
                Return False
            End If
            Dim versionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(dbliteLocation)
            Dim versionArray() As String = versionInfo.ProductVersion.Split(".".ToCharArray)
            ' Otherwise dblite must report 10.2 with a build of at least 861. CheckBuildNumber
            ' reads that build from the fourth field, because the file is dblite.
            If versionInfo.FileMajorPart = 10 AndAlso versionInfo.FileMinorPart = 2 AndAlso CheckBuildNumber(versionInfo, 861) Then
                Return True
            End If

            Return False
        End Get
    End Property

    Public Shared ReadOnly Property KC10Sp1Fp1OrGreater() As Boolean
        Get
            Return (CurrentCaptureVersion >= New Version(10, 0, 1, 1))
        End Get
    End Property

    Public Shared ReadOnly Property KC10OrGreater() As Boolean
        Get
            ' A two-part Version leaves its build and revision undefined, which sort lowest. Any
            ' 10.x value therefore passes, including a bare 10.0 read from the registry.
            Return (CurrentCaptureVersion >= New Version(10, 0))
        End Get
    End Property

    Public Shared ReadOnly Property KC10Sp2OrGreater() As Boolean
        Get
            Return (CurrentCaptureVersion >= New Version(10, 0, 2))
        End Get
    End Property


    ''' <summary>
    ''' Unlike the other flags, this ignores CurrentCaptureVersion and depends only on whether the
    ''' ACDB.Login2 class key is registered.
    ''' </summary>
    Public Shared ReadOnly Property KC8Sp4OrGreater() As Boolean
        Get
            Dim key As RegistryKey = Nothing
            Dim retVal As Boolean
            Try
                key = Registry.ClassesRoot.OpenSubKey("ACDB.Login2", False)
                retVal = Not (key Is Nothing)
            Finally
                If (key IsNot Nothing) Then
                    key.Dispose()
                End If
            End Try
            Return retVal
        End Get
    End Property

    Public Shared ReadOnly Property KC9Sp2OrGreater() As Boolean
        Get
            Return (CurrentCaptureVersion >= New Version(9, 0, 2))
        End Get
    End Property

    Public Shared ReadOnly Property KC9Sp1OrGreater() As Boolean
        Get
            Return (CurrentCaptureVersion >= New Version(9, 0, 1))
        End Get
    End Property


    ''' <summary>
    ''' The shared constructor and KC10_2Sp1DocPageCountEnabled both use this folder to locate the
    ''' capture DLLs.
    ''' </summary>
    Public Shared ReadOnly Property ExePath() As String
        Get
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If key IsNot Nothing Then
                    Return key.GetValue("ExePath", "")
                End If
                key = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                If key IsNot Nothing Then
                    Return key.GetValue("ExePath", "")
                End If
            Finally
                If key IsNot Nothing Then
                    key.Dispose()
                End If
            End Try
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property AppTitle() As String
        Get
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If key IsNot Nothing Then
                    Return key.GetValue("AppTitle", "")
                End If
                key = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                If key IsNot Nothing Then
                    Return key.GetValue("AppTitle", "")
                End If
            Finally
                If key IsNot Nothing Then
                    key.Dispose()
                End If
            End Try
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property AppTitleWithoutVersion() As String
        Get
            Dim currentAppTitle As String = AppTitle
            Dim version As String = String.Format("{0}.{1}", CurrentCaptureVersion.Major, CurrentCaptureVersion.Minor)
            Return currentAppTitle.Replace(version, String.Empty).Trim()
        End Get
    End Property

    Public Shared ReadOnly Property LocalPath() As String
        Get
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If key IsNot Nothing Then
                    Return key.GetValue("LocalPath", "")
                End If
                key = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                If key IsNot Nothing Then
                    Return key.GetValue("LocalPath", "")
                End If
            Finally
                If key IsNot Nothing Then
                    key.Dispose()
                End If
            End Try
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property ServerPath() As String
        Get
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT, False)
            Try
                If key IsNot Nothing Then
                    Return key.GetValue("ServerPath", "")
                End If
                key = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT_X64, False)
                If key IsNot Nothing Then
                    Return key.GetValue("ServerPath", "")
                End If
            Finally
                If key IsNot Nothing Then
                    key.Dispose()
                End If
            End Try
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property ConfigPath() As String
        Get
            If ServerPath IsNot Nothing Then
                ' ServerPath is read from the registry twice here. An empty ServerPath yields just
                ' "\Config".
                Return ServerPath & "\Config"
            End If
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property LogsPath() As String
        Get
            If ServerPath IsNot Nothing Then
                Return ServerPath & "\Logs"
            End If
            Return Nothing
        End Get
    End Property

    Shared Sub New()
        ' The registry string must parse as two to four numeric fields, or the Version constructor
        ' throws and type initialization fails.
        CurrentCaptureVersion = New Version(CurrentVersion)
        ' Order does not matter, because only the highest version found is kept. A DLL that is
        ' absent is simply skipped.
        Dim captureDLLs() As String = {"acui", "kacui30", "kdolib", "dblite"}
        For Each dllName As String In captureDLLs
            Dim fileName As String = Path.Combine(ExePath, dllName & ".dll")
            If File.Exists(fileName) Then
                Dim versionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(fileName)
                Dim versionArray() As String = versionInfo.ProductVersion.Split(".".ToCharArray)
                Dim dllVersion As New Version(0, 0)
                ' A six-field ProductVersion keeps only its first four fields, so "10.2.1.4.0.0"
                ' becomes 10.2.1.4.
                If versionArray.Length = 6 Then
                    ' normal handling
                    dllVersion = New Version(CInt(versionArray(0)), CInt(versionArray(1)), CInt(versionArray(2)), CInt(versionArray(3)))
                ElseIf versionArray.Length > 2 AndAlso versionInfo.FileMajorPart = 9 AndAlso versionInfo.FileMinorPart = 0 Then
                    ' handling for KC 9.0 families with modified version numbers
                    ' KC 9.0 Sp2 Fp4 has a major.minor version of 9.0 -> 1237
                    ' KC 9.0 Sp2 Fp2 has a major.minor version of 9.0 -> 1127
                    If CheckBuildNumber(versionInfo, 1237) Then
                        ' For 9.0 files, a build of 1237 or more maps to 9.0.2 and a build from
                        ' 1127 to 1236 maps to 9.0.1. Anything lower leaves 0.0, which never
                        ' raises the stored version.
                        dllVersion = New Version(9, 0, 2)
                    ElseIf CheckBuildNumber(versionInfo, 1127) Then
                        dllVersion = New Version(9, 0, 1)
                    End If
                End If
                ' The version only ever increases. A DLL older than the registry value has no
                ' effect.
                If dllVersion > CurrentCaptureVersion Then
                    CurrentCaptureVersion = dllVersion
                End If
            End If
        Next
        ' Records the final merged version once, when the type is first used.
        BatchLogger.LogDebug("AscentInfo", "CTOR", String.Format("Initializing AscentInfo, CaptureVersion: {0}", CurrentCaptureVersion.ToString), MethodStartEnd.None, False)
    End Sub

    ''' <summary>
    ''' dblite.dll, matched by its OriginalFilename ignoring case, keeps its build in
    ''' FilePrivatePart, the fourth field. Every other file uses FileBuildPart, the third field. The
    ''' check passes at or above the threshold, so 861 meets a threshold of 861.
    ''' </summary>
    Private Shared Function CheckBuildNumber(ByVal versionInfo As System.Diagnostics.FileVersionInfo, ByVal buildNumber As Integer) As Boolean
        Dim build As Integer
        If String.Compare("dblite.dll", versionInfo.OriginalFilename, StringComparison.OrdinalIgnoreCase) = 0 Then
            build = versionInfo.FilePrivatePart
        Else
            build = versionInfo.FileBuildPart
        End If
        Return build >= buildNumber
    End Function

End Class
