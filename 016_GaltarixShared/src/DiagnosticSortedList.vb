' Extends SortedList with a Name and a free-form Tag so that a failed lookup through the indexer
' reports both the missing key and the list's name. Name is "unknown" unless it is set or passed
' to the constructor.
Imports System.Collections.Generic

Public Class DiagnosticSortedList(Of TKey, TValue)
    Inherits SortedList(Of TKey, TValue)

    Protected m_tag As Object
    Public Property Tag() As Object
        Get
            Return m_tag
        End Get
        Set(ByVal value As Object)
            m_tag = value
        End Set
    End Property

    Protected m_name As String = "unknown"
    Public Property Name() As String
        Get
            Return m_name
        End Get
        Set(ByVal value As String)
            m_name = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal name As String)
        MyBase.New()
        m_name = name
    End Sub


    ''' <summary>
    ''' Shadows rather than overrides, so the clearer message appears only when the list is accessed
    ''' through this type, not through a SortedList or IDictionary reference.
    ''' </summary>
    Default Public Shadows Property Item(ByVal key As TKey) As TValue
        Get
            Try
                Return MyBase.Item(key)
            Catch e As KeyNotFoundException
                Throw New KeyNotFoundException("The key '" & key.ToString() & "' was not found in the dictionary '" & m_name & "'")
            End Try
        End Get
        Set(ByVal value As TValue)
            MyBase.Item(key) = value
        End Set
    End Property
End Class
