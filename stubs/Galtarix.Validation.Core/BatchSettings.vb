' Stand-in for the maker's Galtarix.Validation.BatchSettings: a module's batch settings (closing, opening and polling
' for batches) in HKLM <root>\<section>, which the client logic's BatchSettingsBase (110) reads and saves; beside them
' whether a document is saved without asking and whether only documents still to do are shown, as "0"/"1".
Imports Microsoft.Win32

Public Class BatchSettings
    Inherits Galtarix.Mailroom.ClientLogic.BatchSettingsBase

    Private ReadOnly m_sRegistryPath As String

    Public Sub New(ByVal sRegRoot As String, ByVal sRegSection As String)
        MyBase.New(sRegRoot, sRegSection)
        m_sRegistryPath = sRegRoot & "\" & sRegSection
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(m_sRegistryPath)
            ConfirmDocSaving = key IsNot Nothing AndAlso CStr(key.GetValue("ConfirmDocSaving", "0")) <> "0"
            ShowOnlyInvalidDocs = key IsNot Nothing AndAlso CStr(key.GetValue("ShowOnlyInvalidDocs", "0")) <> "0"
        End Using
    End Sub

    ''' <summary>A changed document is saved only after the user said so.</summary>
    Public Property ConfirmDocSaving As Boolean
    ''' <summary>Navigation goes on only to documents still to do (in verification: not verified).</summary>
    Public Property ShowOnlyInvalidDocs As Boolean

    Public Shadows Sub Save()
        MyBase.Save()
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(m_sRegistryPath)
            key.SetValue("ConfirmDocSaving", If(ConfirmDocSaving, "1", "0"))
            key.SetValue("ShowOnlyInvalidDocs", If(ShowOnlyInvalidDocs, "1", "0"))
        End Using
    End Sub

End Class
