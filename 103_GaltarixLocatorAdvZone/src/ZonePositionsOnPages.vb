''' <summary>
''' Maps page index to zone id to position; Init clears it and adds entries for indexes 0 through
''' pageCount.
''' </summary>
Public Class ZonePositionsOnPages
    Inherits Dictionary(Of Integer, Dictionary(Of Integer, ZonePosition))

    Public Sub Init(pageCount As Integer)
        Clear()
        For pageIndex = 0 To pageCount
            Add(pageIndex, New Dictionary(Of Integer, ZonePosition))
        Next
    End Sub
End Class
