Imports Galtarix.Memphis.FR

''' <summary>
''' Checks of the recognition profile that a text anchor reads its keyword with.
''' </summary>
Friend Module AnchorRecognition
    ''' <summary>
    ''' A text anchor is found by the words of machine-printed text: a profile that reads no such text (hand print,
    ''' form fields, check boxes) is inappropriate for it.
    ''' </summary>
    Friend Function IsRecogProfileInappropiate(zoneRecogProfile As IMpsZoneRecogProfile) As Boolean
        If zoneRecogProfile Is Nothing Then Return False
        Return CInt(zoneRecogProfile.Subtype) <> MpsRecogSubtype.MpsRecogSubtypeOcr
    End Function
End Module
