' Defines a contract of six read-only string properties that any implementing class must supply,
' with no setters or methods.
Option Explicit On
Option Strict On

Public Interface IApplication
    ReadOnly Property MsgBoxTitle() As String
    ReadOnly Property PrivateFolder() As String
    ReadOnly Property RegRoot() As String
    ReadOnly Property WebHelp_ValueName() As String
    ReadOnly Property WebHelp_Modulename() As String
    ReadOnly Property WebHelp_RegRoot() As String
End Interface
