Imports System.Diagnostics.CodeAnalysis

Imports Galtarix.Capture.BatchSelect


Public Module modFunctions
        <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Public Function Pix2BMU(ByRef PixVal As Integer, ByRef dpi As Integer) As Integer
        'Purpose: Converts pixels into billionths-of-a-meter units
        'Inputs : PixVal = Integer value of pixels to convert
        '         dpi    = dpi value to use to find BMUs
        '         dpi should be 100, 150, 200, 240, 300, 400, 600
        'Outputs: Returns Integer BMU value

        Dim lBMUs As Double

        ' A nonzero dpi counts as True, and a zero dpi returns 0 instead of dividing by zero.
        ' PixVal * 1200 is integer arithmetic, so a PixVal above 1789569 overflows before the
        ' division. Example: 7 pixels at 200 dpi gives 7 * 1200 / 200 = 42.
        If dpi Then
            lBMUs = CDbl(PixVal * 1200) / CDbl(dpi)
        Else
            lBMUs = 0
        End If
        ' CInt rounds to the nearest integer, with ties going to the even number. For the listed
        ' dpi values 1200 divides evenly, so whole pixels give exact results.
        Return CInt(lBMUs)

    End Function

        <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Public Function BMU2Pix(ByRef BMUVal As Integer, ByRef dpi As Integer) As Integer
        'Purpose: Converts billionths-of-a-meter units into pixels
        'Inputs : BMUVal = Integer value of billionths of a meter units to convert
        '         dpi    = dpi value to use to find pixels
        '         dpi should be 100, 150, 200, 240, 300, 400, 600
        'Outputs: Returns Integer pixels value

        Dim lPixels As Double

        If dpi Then
            ' Example: 1200 BMU at 300 dpi gives 1200 / 4 = 300 pixels. 10 BMU at 300 dpi gives
            ' 2.5, which CInt rounds to 2.
            lPixels = BMUVal / (1200.0# / CDbl(dpi))
            BMU2Pix = CInt(lPixels)
        Else
            lPixels = 0
        End If
        Return CInt(lPixels)
    End Function

    Public ReadOnly Property ProcessString(ByVal lProcess As Integer, ByVal processCollection As ACDB.ProcessCollection) As String
        Get
            ' Cycle through the process collection
            ' to access the associated process name.
            Dim process As ACDB.Process
            ' The collection is indexed from 1, and the first matching ProcessID wins. With no
            ' match, or an empty collection, the result is ProcessUnknown.
            For nIndex As Integer = 1 To processCollection.Count
                process = processCollection(nIndex)
                If process.ProcessID = lProcess Then
                    Return process.Name
                End If
            Next
            Return My.Resources.ProcessUnknown
        End Get
    End Property

    Public ReadOnly Property StateString(ByVal lState As Integer) As String
        Get
            ' Any value outside the six known states maps to BatchStateUnknown.
            Select Case lState
                Case eBatchState.BatchState_Ready
                    Return My.Resources.BatchStateReady
                Case eBatchState.BatchState_InProgress
                    Return My.Resources.BatchStateInProgress
                Case eBatchState.BatchState_Suspended
                    Return My.Resources.BatchStateSuspended
                Case eBatchState.BatchState_Error
                    Return My.Resources.BatchStateError
                Case eBatchState.BatchState_Completed
                    Return My.Resources.BatchStateCompleted
                Case eBatchState.BatchState_Reserved
                    Return My.Resources.BatchStateReserved
                Case Else
                    Return My.Resources.BatchStateUnknown
            End Select
        End Get
    End Property


        Friend Function FormatGUIDForCapture(ByVal GUID As String) As String
            ' make sure the GUID is formatted with '{' AND '}' for use with 
            ' the capture core API - IgcsDBNamespace::GetItem

            '  (this routine leaves it alone if the needed delimiters exist already)

            If Not GUID.StartsWith("{") Then
                ' Each brace is checked separately, so "abc}" becomes "{abc}" and an empty string
                ' becomes "{}". A Nothing argument throws at StartsWith.
                GUID = "{" & GUID
            End If

            If Not GUID.EndsWith("}") Then
                GUID = GUID & "}"
            End If

            Return GUID

        End Function


        Friend Function FormatGUIDWithoutBrackets(ByVal GUID As String) As String
            ' since the capture data model and button action property cross-reference APIs are not consistent
            ' in how GUIDs are represented (i.e. a string with or without enclosing curly brackets) remove the
            ' brackets to establish a base consitent string form 

            GUID = GUID.Replace("{", "").Replace("}", "")

            ' Every brace in the string is removed, not only the enclosing pair.
            Return GUID

        End Function


    End Module
