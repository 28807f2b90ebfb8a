''' <summary>
''' A copy of the values of a document's annotation, to show them (in the XDoc browser's property
''' grid) without the engine's object.
''' </summary>
Public Class DummyAnnotation

    Public Property Author As Object
    Public Property Left As Integer
    Public Property PageIndex As Integer
    Public Property Text As String
    Public Property TimeStamp As Object
    Public Property Top As Integer

End Class
