' Holds one row's values as plain read/write properties with no validation or change notification:
' a text meaning, its CscContentType key and two flags.
Option Strict On
Option Explicit On

Imports Galtarix.Cascade.LineItemMatchingLocator

''' <summary>
''' A new row starts with Meaning as Nothing, both flags False and MeaningKey at its type's default,
''' until each setter is called.
''' </summary>
Public Class DisambiguationGridRow
    Private _meaning As String
    Private _enabled As Boolean
    Private _meaningKey As CscContentType
    Private _mapped As Boolean

    Public Property Meaning() As String
        Get
            Return _meaning
        End Get
        Set(ByVal value As String)
            _meaning = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Setting MeaningKey changes neither Meaning nor Mapped, so callers must keep the three
    ''' consistent themselves.
    ''' </summary>
    Public Property MeaningKey() As CscContentType
        Get
            Return _meaningKey
        End Get
        Set(ByVal value As CscContentType)
            _meaningKey = value
        End Set
    End Property

    Public Property Mapped() As Boolean
        Get
            Return _mapped
        End Get
        Set(ByVal value As Boolean)
            _mapped = value
        End Set
    End Property
End Class
