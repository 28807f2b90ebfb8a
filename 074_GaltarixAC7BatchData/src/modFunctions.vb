''' <summary>
''' Holds small helpers that convert between pixels and BMUs at a given DPI, treating 1200 BMUs as
''' one inch. It also finds a process name by ID in a process collection and maps batch state codes
''' to resource text.
''' </summary>
Public Module modFunctions

    ' Convert Pixels to BMUs
    Public Function Pix2BMU(ByRef PixVal As Integer, ByRef dpi As Integer) As Integer
        If dpi <> 0 Then
            ' Pixels divided by dpi gives inches, times 1200. For example, 10 px at 96 dpi gives
            ' 12000/96 = 125. A zero dpi returns 0 instead of dividing.
            Return CInt(((PixVal * 1200) / dpi))
        Else
            Return 0
        End If
    End Function

    ' Convert BMUs to Pixels
    Public Function BMU2Pix(ByRef BMUVal As Integer, ByRef dpi As Integer) As Integer
        If dpi <> 0 Then
            ' This is the inverse of Pix2BMU: 125 BMU at 96 dpi gives 125/12.5 = 10 px.
            Return CInt(BMUVal / (1200 / dpi))
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property ProcessString(ByVal lProcess As Integer, ByVal processCollection As ACDB.ProcessCollection) As String
        Get
            Dim i As Integer
            Dim oProcess As ACDB.Process

            ' Indexing is 1-based and the first matching ID wins. With no match or an empty
            ' collection, the loop ends on the unknown-process text.
            For i = 1 To processCollection.Count
                oProcess = processCollection.Item(i)
                If oProcess.ProcessID = lProcess Then
                    Return (oProcess.Name)
                End If
            Next

            Return (My.Resources.ProcessUnknown)
        End Get
    End Property

    Public ReadOnly Property StateString(ByVal lState As Integer) As String
        Get
            ' Only these exact single-bit codes match, so a combined value such as 6 falls to the
            ' unknown text.
            Select Case lState
                Case 2
                    Return (My.Resources.BatchStateReady)
                Case 4
                    Return (My.Resources.BatchStateInProgress)
                Case 8
                    Return (My.Resources.BatchStateSuspended)
                Case 32
                    Return (My.Resources.BatchStateError)
                Case 64
                    Return (My.Resources.BatchStateCompleted)
                Case 128
                    Return (My.Resources.BatchStateReserved)
                Case Else
                    Return (My.Resources.BatchStateUnknown)
            End Select
        End Get
    End Property

End Module
