' Declares two Int16-backed enumerations, shared through the module, for the database type and the
' wildcard choice.
Option Explicit On
Option Strict On
Imports Galtarix 
Imports Galtarix.Shared 
Imports Galtarix.Cascade 
Imports System

Public Module Main

    Public Enum enumDatabaseType As System.Int16
        [Microsoft] = 0
        [Oracle] = 1
    End Enum

    Public Enum enumWildcard As System.Int16
        WCNone = 0
        WCFirst = 1
        WCLast = 2
        ''' <summary>
        ''' Numerically equals WCFirst Or WCLast.
        ''' </summary>
        WCFirstLast = 3
    End Enum

End Module
