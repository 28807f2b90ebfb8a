#Region ""
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports RegKey = Microsoft.Win32.Registry

#End Region

Friend Class Registry

    Friend Enum RegistryRoot
        HKEY_CLASSES_ROOT = 1
        HKEY_CURRENT_USER = 2
        HKEY_LOCAL_MACHINE = 3
        HKEY_USERS = 4
    End Enum

#Region "Public Functions"


    ''' <summary>
    ''' StringFromGUID2 returns the character count including the terminating null, so Result - 1
    ''' keeps only the GUID text.
    ''' </summary>
    Friend Shared Function CreateGUIDStr() As String

        Const GuidStrLength As Short = 78
        Dim Result As Integer
        Dim GUIDStr As String
        Dim GUID As GUID
        ReDim GUID.Bytes(15)
        GUIDStr = Space(GuidStrLength)
        Result = CoCreateGuid(GUID)
        Result = StringFromGUID2(GUID, GUIDStr, Len(GUIDStr))
        CreateGUIDStr = Left(GUIDStr, Result - 1)
    End Function


    Friend Shared Function ReadRegistry(ByVal RegRoot As RegistryRoot, ByVal Section As String, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String

        '----------------------------------------------------
        'FUNCTION :    Reads the value of the Registry key User defined or
        '              DefaultValue
        'Parameters:
        '    ByVal  RegRoot As RegistryRoot - Root-Directory Path in the
        '                                     registry
        '    ByVal  Section As String - Directory Path in the Registry
        '    ByVal  Key As String      - Key who will read
        '    ByVal  DefaultValue As String - Default value if the key, dir is nox available
        '                                    or an error occurs
        'Return:        String
        'Comments:   We have to look up by the user if the key is 1
        '            not available 2 The dir is not available
        '----------------------------------------------------

        Dim hkey As RegistryKey
        Dim temp As String

        ' Any root other than 1 to 3, including 4 and out-of-range values, maps to HKEY_USERS.
        Select Case RegRoot
            Case RegistryRoot.HKEY_CLASSES_ROOT
                hkey = RegKey.ClassesRoot
            Case RegistryRoot.HKEY_CURRENT_USER
                hkey = RegKey.CurrentUser
            Case RegistryRoot.HKEY_LOCAL_MACHINE
                hkey = RegKey.LocalMachine
            Case Else
                hkey = RegKey.Users
        End Select

        Try
            ' The key is opened read-only. An exception such as denied access returns
            ' DefaultValue, the same as a missing key.
            hkey = hkey.OpenSubKey(Section)
        Catch
            temp = DefaultValue
            ReadRegistry = temp
            Exit Function
        End Try

        If hkey Is Nothing Then
            ' Return the Default value
            temp = DefaultValue
        Else
            ' Return the value of the User defined key
            temp = CStr(hkey.GetValue(Key, DefaultValue))
            hkey.Close()
        End If

        ReadRegistry = temp
    End Function


    Friend Overloads Shared Sub WriteRegistry(ByVal RegRoot As RegistryRoot, ByVal Section As String, ByVal Key As String, ByVal Value As String)

        '----------------------------------------------------
        'FUNCTION :    Create the User defined key with defined Value
        'Parameters:
        '    ByVal  RegRoot As RegistryRoot -Root-Directory Path in the registry
        '    ByVal  Section As String -Directory Path in the Registry
        '    ByVal  Key As String      - Key who will write
        '    ByVal  Value as String    - User defined Value
        'Return:        Nothing
        'Comments:   None()
        '----------------------------------------------------

        Dim hkey As RegistryKey

        Select Case RegRoot
            Case RegistryRoot.HKEY_CLASSES_ROOT
                hkey = RegKey.ClassesRoot
            Case RegistryRoot.HKEY_CURRENT_USER
                hkey = RegKey.CurrentUser
            Case RegistryRoot.HKEY_LOCAL_MACHINE
                hkey = RegKey.LocalMachine
            Case Else
                hkey = RegKey.Users
        End Select

        Dim subKey As RegistryKey
        Try
            ' CreateSubKey opens the key or creates it. If that throws, the write is silently
            ' skipped.
            subKey = hkey.CreateSubKey(Section)
        Catch
            Exit Sub
        End Try

        ' A Nothing value is stored as an empty string, so a later read returns "" rather than the
        ' default.
        If Not (Value Is Nothing) Then
            subKey.SetValue(Key, Value)
        Else
            subKey.SetValue(Key, "")
        End If
        subKey.Close()

    End Sub


    ''' <summary>
    ''' Stored under HKEY_CURRENT_USER, so each Windows user has separate settings. Example: Section
    ''' "App" and SubSection "Dialog" write to HKCU\App\Dialog.
    ''' </summary>
    Friend Overloads Shared Sub SaveUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String, ByVal Value As String)
        Dim Sect As String
        Sect = Section & "\" & SubSection
        WriteRegistry(RegistryRoot.HKEY_CURRENT_USER, Sect, Key, Value)
    End Sub


    Friend Overloads Shared Function GetUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String
        Dim Sect As String
        Sect = Section & "\" & SubSection
        GetUserSettings = ReadRegistry(RegistryRoot.HKEY_CURRENT_USER, Sect, Key, DefaultValue)
    End Function


    Private Declare Function CoCreateGuid Lib "OLE32.dll" (ByRef tGUID As GUID) As Integer

    Private Declare Unicode Function StringFromGUID2 Lib "OLE32.dll" (ByRef tGUID As GUID, ByVal lpszString As String, ByVal lMax As Integer) As Integer

    Private Structure GUID
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Friend Bytes() As Byte
    End Structure

#End Region

End Class
