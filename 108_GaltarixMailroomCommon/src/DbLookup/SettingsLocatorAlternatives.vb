Option Explicit On
Option Strict On

Namespace DbLookup
''' <summary>
''' Settings for relational / content addressable data lookup.
''' </summary>
Public Class SettingsLocatorAlternatives
    Inherits SettingsBase
End Class
End Namespace
