Option Strict On
Option Explicit On

#Region " Enumerations "

''' <summary>
''' Query Eval Mode enumeration
''' </summary>
Public Enum QueryEvalModeType
    MatchQuery
    MatchRecord
End Enum

''' <summary>
''' DBLookup source enumeration
''' </summary>
Public Enum DBLookupSource
    ''' <summary>
    ''' None takes the value 0, so an unset DBLookupSource reads as None; inserting members
    ''' above shifts later values.
    ''' </summary>
    None
    Alternatives
    FuzzyDB
    SQLDatabase
End Enum

#End Region

''' <summary>
''' enumeration for the Types of the buttons
''' </summary>
Public Enum eButtonType
    Standard
    DBLookup
End Enum
