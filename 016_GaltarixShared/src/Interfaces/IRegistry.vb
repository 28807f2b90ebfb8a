' Defines registry access behind an interface: values are read, written and deleted by root,
' section and key, a key is opened and its value names and values listed, and per-user settings
' are kept by section, subsection and key.
Imports Microsoft.Win32

''' <summary>
''' Registry access as Registry offers it; Registry.Instance can be set to another implementation.
''' </summary>
Public Interface IRegistry
    Inherits IDependency

    Function CreateGUIDStr() As String
    Function ReadRegistry(ByVal RegRoot As Registry.RegistryRoot, ByVal Section As String, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String
    Function ReadRegistryKey(ByVal RegRoot As Registry.RegistryRoot, ByVal Section As String) As RegistryKey
    Function GetValueNames(ByVal registryKey As RegistryKey) As String()
    Function GetValue(ByVal registryKey As RegistryKey, ByVal internalName As String) As String
    Sub WriteRegistry(ByVal RegRoot As Registry.RegistryRoot, ByVal Section As String, ByVal Key As String, ByVal Value As String)
    Sub DeleteRegistry(ByVal RegRoot As Registry.RegistryRoot, ByVal Section As String, ByVal Key As String)
    Sub SaveUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String, ByVal Value As String)
    Function GetUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String
    Sub DeleteUserSettings(ByVal Section As String, ByVal SubSection As String, ByVal Key As String)
    ''' <summary>
    ''' Shadows hides the FriendlyName inherited from IDependency, so a call through an IRegistry
    ''' reference binds here; an implementing class must implement both declarations, which one
    ''' property can do.
    ''' </summary>
    Shadows ReadOnly Property FriendlyName() As String
End Interface
