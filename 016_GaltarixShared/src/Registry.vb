' Wraps the Windows registry behind IRegistry: it maps a RegistryRoot value to a base key, then
' reads, writes or deletes string values under a subkey path. The current-user hive is opened on
' first use and cached in a shared field, so every HKEY_CURRENT_USER call goes through GetUserKey.
' The user-settings methods join section and subsection with a backslash and pass the result to
' the general read, write and delete methods. Instance supplies a shared default object that
' callers can replace, and GUID strings come from OLE32 rather than the registry.
Option Strict On
Imports Microsoft.Win32


Public Class Registry : Implements IRegistry

    ''' <summary>
    ''' The 16-byte inline array lets the OLE32 calls marshal this structure as a 128-bit GUID, so
    ''' the array must hold exactly 16 elements before any call, as the ReDim in CreateGUIDStr
    ''' ensures.
    ''' </summary>
    Private Structure GUID
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> Public Bytes() As Byte
    End Structure

    Private Declare Function CoCreateGuid Lib "OLE32.dll" (ByRef tGUID As GUID) As Int32
    Private Declare Unicode Function StringFromGUID2 Lib "OLE32.dll" (ByRef tGUID As GUID, ByVal lpszString As String, ByVal lMax As Int32) As Int32

    ''' <summary>
    ''' Root Keys of System-Registry
    ''' </summary>
    Public Enum RegistryRoot As Integer
        HKEY_CLASSES_ROOT = 1
        HKEY_CURRENT_USER = 2
        HKEY_LOCAL_MACHINE = 3
        HKEY_USERS = 4
    End Enum

    ''' <summary>
    ''' Shared by every Registry object; it is filled once on first use, and calling InitUserKey
    ''' again replaces it.
    ''' </summary>
    Private Shared hkcuKey As RegistryKey

    Private Shared Function GetUserKey() As RegistryKey
        If (hkcuKey Is Nothing) Then
            InitUserKey()
        End If
        Return hkcuKey
    End Function

    Public Shared Sub InitUserKey()
        Try
            ' An empty machine name asks for the local machine's own current-user hive.
            hkcuKey = Microsoft.Win32.RegistryKey.OpenRemoteBaseKey(RegistryHive.CurrentUser, String.Empty)
        Catch ex As NotImplementedException
            ' Mono opens no remote hives, not even the local one by an empty name; its own user hive is the same.
            hkcuKey = Microsoft.Win32.Registry.CurrentUser
        End Try
    End Sub

    ''' <summary>
    ''' Creates GUID-String
    ''' </summary>
    ''' <returns>GUID-String</returns>
    Public Function CreateGUIDStr() As String Implements IRegistry.CreateGUIDStr
        Dim GuidStr As String
        Dim L As Integer
        Dim GuidLng As String
        Dim x As GUID

        ReDim x.Bytes(15)
        ' The 78-character buffer receives the text that StringFromGUID2 writes, and its length is
        ' passed as the buffer size.
        GuidLng = Space(78)
        CoCreateGuid(x)
        ' StringFromGUID2 returns the number of characters written including the terminating null,
        ' or 0 when the buffer is too small.
        L = StringFromGUID2(x, GuidLng, Len(GuidLng))

        ' Drops the terminating null; a 38-character braced GUID gives L = 39 and keeps 38
        ' characters. With L = 0, Left$ gets -1 and throws ArgumentException.
        GuidStr = Left$(GuidLng, L - 1)
        Return GuidStr
    End Function

    ''' <summary>
    ''' Reads a Key from the System-Registry
    ''' </summary>
    ''' <param name="RegRoot">Root Key of Registry</param>
    ''' <param name="Section">Subkey of RegistrySection</param>
    ''' <param name="Key">Key</param>
    ''' <returns>Value of Key</returns>
    Public Function ReadRegistry(ByVal RegRoot As RegistryRoot, ByVal Section As String, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String Implements IRegistry.ReadRegistry
        Dim Result As String
        Dim regKey As RegistryKey
        ' Any exception while opening the subkey, such as a denied access, yields DefaultValue
        ' instead of propagating.
        Try
            regKey = ReadRegistryKey(RegRoot, Section)
        Catch
            Result = DefaultValue
            Return Result
        End Try
        ' OpenSubKey returns Nothing when the subkey path does not exist.
        If regKey Is Nothing Then
            Result = DefaultValue
        Else
            ' GetValue returns DefaultValue when the value name is absent, and CStr converts
            ' whatever is stored.
            Result = CStr(regKey.GetValue(Key, DefaultValue))
            regKey.Close()
        End If
        Return Result
    End Function

    Public Function ReadRegistryKey(ByVal RegRoot As RegistryRoot, ByVal Section As String) As Microsoft.Win32.RegistryKey Implements IRegistry.ReadRegistryKey
        Dim h As Microsoft.Win32.RegistryKey

        ' Case Else sends HKEY_USERS and any unlisted integer to the Users hive.
        Select Case RegRoot
            Case RegistryRoot.HKEY_CLASSES_ROOT
                h = Microsoft.Win32.Registry.ClassesRoot
            Case RegistryRoot.HKEY_CURRENT_USER
                h = GetUserKey()
            Case RegistryRoot.HKEY_LOCAL_MACHINE
                h = Microsoft.Win32.Registry.LocalMachine
            Case Else
                h = Microsoft.Win32.Registry.Users
        End Select
        ' Opened read-only and returned unclosed, so the caller owns the key and must close it. A
        ' missing path returns Nothing.
        Dim regKey As RegistryKey = h.OpenSubKey(Section)
        Return regKey
    End Function

    Public Function GetValueNames(ByVal registryKey As RegistryKey) As String() Implements IRegistry.GetValueNames
        Return registryKey.GetValueNames()
    End Function


    ''' <summary>
    ''' A missing value name gives Nothing, and CStr(Nothing) stays Nothing.
    ''' </summary>
    Public Function GetValue(ByVal registryKey As RegistryKey, ByVal internalName As String) As String Implements IRegistry.GetValue
        Return CStr(registryKey.GetValue(internalName))
    End Function


    ''' <summary>
    ''' Write a Key into the System-Registry
    ''' </summary>
    ''' <param name="RegRoot">Root Key of Registry</param>
    ''' <param name="Section">Subkey of RegistrySection</param>
    ''' <param name="Key">Key</param>
    ''' <param name="Value">Value of Key</param>
    Public Sub WriteRegistry(ByVal RegRoot As RegistryRoot, ByVal Section As String, ByVal Key As String, ByVal Value As String) Implements IRegistry.WriteRegistry
        Dim h As Microsoft.Win32.RegistryKey
        Dim regKey As RegistryKey

        Select Case RegRoot
            Case RegistryRoot.HKEY_CLASSES_ROOT
                h = Microsoft.Win32.Registry.ClassesRoot
            Case RegistryRoot.HKEY_CURRENT_USER
                h = GetUserKey()
            Case RegistryRoot.HKEY_LOCAL_MACHINE
                h = Microsoft.Win32.Registry.LocalMachine
            Case Else
                h = Microsoft.Win32.Registry.Users
        End Select

        Try
            ' CreateSubKey creates any missing part of the path and opens it writable. On failure
            ' the write is dropped silently.
            regKey = h.CreateSubKey(Section)
        Catch
            Return
        End Try

        ' Nothing is stored as an empty string, so the value name exists after every successful
        ' write.
        If Not Value Is Nothing Then regKey.SetValue(Key, Value) Else regKey.SetValue(Key, "")
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Deletes a Key from the System-Registry
    ''' </summary>
    ''' <param name="RegRoot">Root Key of Registry</param>
    ''' <param name="Section">Subkey of RegistrySection</param>
    ''' <param name="Key">Key</param>
    Public Sub DeleteRegistry(ByVal RegRoot As RegistryRoot, ByVal Section As String, ByVal Key As String) Implements IRegistry.DeleteRegistry
        Dim h As Microsoft.Win32.RegistryKey
        Dim regKey As RegistryKey


        Select Case RegRoot
            Case RegistryRoot.HKEY_CLASSES_ROOT
                h = Microsoft.Win32.Registry.ClassesRoot
            Case RegistryRoot.HKEY_CURRENT_USER
                h = GetUserKey()
            Case RegistryRoot.HKEY_LOCAL_MACHINE
                h = Microsoft.Win32.Registry.LocalMachine
            Case Else
                h = Microsoft.Win32.Registry.Users
        End Select

        Try
            ' A missing subkey makes OpenSubKey return Nothing, and the resulting exception is
            ' caught below. DeleteValue with False raises no error when the value is absent.
            regKey = h.OpenSubKey(Section, True)
            regKey.DeleteValue(Key, False)
            regKey.Close()
        Catch
            ' swallow
        End Try

    End Sub

    Public Sub SaveUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String, ByVal Value As String) Implements IRegistry.SaveUserSettings
        ' For example, "App" and "Window" give the subkey path "App\Window" under the current
        ' user.
        Dim fullSectionName As String = Section & "\" & SubSection
        WriteRegistry(RegistryRoot.HKEY_CURRENT_USER, fullSectionName, Key, Value)
    End Sub

    Public Function GetUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String Implements IRegistry.GetUserSettings
        Dim fullSectionName As String = Section & "\" & SubSection
        Return ReadRegistry(RegistryRoot.HKEY_CURRENT_USER, fullSectionName, Key, DefaultValue)
    End Function

    Public Sub DeleteUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String) Implements IRegistry.DeleteUserSettings
        Dim fullSectionName As String = Section & "\" & SubSection
        DeleteRegistry(RegistryRoot.HKEY_CURRENT_USER, fullSectionName, Key)
    End Sub

    ''' <summary>
    ''' One property answers both the IRegistry and IDependency names.
    ''' </summary>
    Public ReadOnly Property FriendlyName() As String Implements IRegistry.FriendlyName, IDependency.FriendlyName
        Get
            Return "Registry"
        End Get
    End Property

    Private Shared _instance As IRegistry = Nothing

    ''' <summary>
    ''' The getter creates a Registry on first use. Setting another IRegistry replaces it for all
    ''' later callers, and setting Nothing makes the next get create a fresh Registry.
    ''' </summary>
    Public Shared Property Instance() As IRegistry
        Get
            If (_instance Is Nothing) Then
                _instance = New Registry
            End If
            Return _instance
        End Get
        Set(ByVal value As IRegistry)
            _instance = value
        End Set
    End Property
End Class
