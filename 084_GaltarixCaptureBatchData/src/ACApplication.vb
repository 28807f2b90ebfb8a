' Exposes installation settings as shared read-only properties, each read directly from
' HKEY_LOCAL_MACHINE under HKLM_ASCENT_REGROOT through the RegistryAccessor singleton. Nothing is
' cached, so every property access performs a fresh registry read and reflects the current value.
' A missing value yields the empty default passed to GetValue. GaltarixSamplePath is the only
' derived value, and it is built on ServerPath.
Imports Galtarix.Transformation.Shared.Registry

Public Class ACApplication
    ' Regroot relative to HKEY_LOCAL_MACHINE
    Public Const HKLM_ASCENT_REGROOT As String = "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"

    Public Shared ReadOnly Property LocalPath As String
        Get
            Return RegistryAccessor.Instance.GetValue(eRegistryRoot.HKEY_LOCAL_MACHINE, HKLM_ASCENT_REGROOT,
                                                      "LocalPath", "")
        End Get
    End Property

    Public Shared ReadOnly Property AppTitle As String
        Get
            Return RegistryAccessor.Instance.GetValue(eRegistryRoot.HKEY_LOCAL_MACHINE, HKLM_ASCENT_REGROOT,
                                                      "AppTitle", "")
        End Get
    End Property

    Public Shared ReadOnly Property CurrentVersion As String
        Get
            Return RegistryAccessor.Instance.GetValue(eRegistryRoot.HKEY_LOCAL_MACHINE, HKLM_ASCENT_REGROOT,
                                                      "CurrentVersion", "")
        End Get
    End Property

    Public Shared ReadOnly Property ExePath As String
        Get
            Return RegistryAccessor.Instance.GetValue(eRegistryRoot.HKEY_LOCAL_MACHINE, HKLM_ASCENT_REGROOT,
                                                      "ExePath", "")
        End Get
    End Property

    Public Shared ReadOnly Property ServerPath As String
        Get
            Return RegistryAccessor.Instance.GetValue(eRegistryRoot.HKEY_LOCAL_MACHINE, HKLM_ASCENT_REGROOT,
                                                      "ServerPath", "")
        End Get
    End Property

    Public Shared ReadOnly Property StationID As String
        Get
            Return RegistryAccessor.Instance.GetValue(eRegistryRoot.HKEY_LOCAL_MACHINE, HKLM_ASCENT_REGROOT,
                                                      "StationID", "")
        End Get
    End Property

    Private Const KOFAXSAMPLEFOLDER As String = "PubTypes\Samples"

    ''' <summary>
    ''' Appends the sample subfolder to ServerPath with a backslash. For example, ServerPath
    ''' "\\srv\Capture" gives "\\srv\Capture\PubTypes\Samples". ServerPath is re-read from the
    ''' registry on each call.
    ''' </summary>
    Public Shared ReadOnly Property GaltarixSamplePath As String
        Get
            Return ServerPath & "\" & KOFAXSAMPLEFOLDER
        End Get
    End Property
End Class
