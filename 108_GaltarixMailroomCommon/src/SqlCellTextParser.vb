' Classifies cell text as a date, a number or a boolean, and converts numeric or boolean text into
' values. Execute tries the types in that order, so it sets at most one flag, and
' ParseResult.Combine ORs the flags of several results together.
Imports System.Globalization

Public Class SqlCellTextParser
   Public Shared Function Execute(ByVal cellText As String) As ParseResult
      Dim parseResult As New ParseResult()
      Dim date1 As New Date

      ' Date is tried first, so text that parses as both a date and a number is reported only as a
      ' date. This parse uses the current culture.
      If Date.TryParse(cellText, date1) Then
         parseResult.IsDate = True
      Else
         Dim dblVal As Double
         If Double.TryParse(cellText, dblVal) Then
            parseResult.IsNumeric = True
         Else
            Dim bln As Boolean
            If Boolean.TryParse(cellText, bln) Then
               parseResult.IsBoolean = True
            End If
         End If
      End If

      Return parseResult
   End Function

   Public Shared Function ParseNumber(ByVal cellText As String) As Object
      Dim intVal As Integer
      ' Invariant-culture integer parsing returns the narrowest type: "42" gives Integer and
      ' "3000000000" gives Long. "1.5" falls through to the culture-dependent Double parse, and
      ' text that none of them accept comes back unchanged as a String.
      If Integer.TryParse(cellText, NumberStyles.Integer, CultureInfo.InvariantCulture, intVal) Then Return intVal
      Dim longVal As Long
      If Long.TryParse(cellText, NumberStyles.Integer, CultureInfo.InvariantCulture, longVal) Then Return longVal

      Dim dblVal As Double
      If Double.TryParse(cellText, dblVal) Then Return dblVal
      Return cellText
   End Function

   Public Shared Function ParseBoolean(ByVal cellText As String) As Boolean
      ' Throws for any text other than true or false; letter case and surrounding spaces are
      ' ignored.
      Return Boolean.Parse(cellText)
   End Function

   Public Class ParseResult
      Implements IEquatable(Of ParseResult)

      Public IsDate As Boolean
      Public IsNumeric As Boolean
      Public IsBoolean As Boolean

      Public Sub Combine(result As ParseResult)
         Me.IsDate = Me.IsDate Or result.IsDate
         Me.IsNumeric = Me.IsNumeric Or result.IsNumeric
         Me.IsBoolean = Me.IsBoolean Or result.IsBoolean
      End Sub

      Public Overloads Function Equals(other As ParseResult) As Boolean Implements IEquatable(Of ParseResult).Equals
         If other.IsBoolean <> Me.IsBoolean Then Return False
         If other.IsNumeric <> Me.IsNumeric Then Return False
         If other.IsDate <> Me.IsDate Then Return False
         Return True
      End Function
   End Class
End Class
