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
    AssociateSearch
End Enum

#End Region

''' <summary>
''' enumeration for the Types of the buttons
''' </summary>
Public Enum eButtonType
    Standard
    DBLookup
End Enum

''' <summary>
''' The parts of a designer item that the mouse works on: the item itself (moved) or one of its
''' grab handles (sized), whose Tag is the handle's value; 4 and 8 size the width only.
''' </summary>
Public Enum SizableWindowObjects
    MOUSEMOVE
    TOPLEFT
    TOP
    TOPRIGHT
    RIGHT
    BOTTOMRIGHT
    BOTTOM
    BOTTOMLEFT
    LEFT
End Enum

''' <summary>
''' Where the validation form docks its document viewer (ViewerPaneDocking); the default (-1)
''' leaves the pane where it is.
''' </summary>
Public Enum ePaneDocking
    Invisible = -1
    Right = 0
    Left = 1
    FilterTop = 2
    Bottom = 3
End Enum
