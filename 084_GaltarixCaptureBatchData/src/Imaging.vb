Public Class Imaging

    ' convert Pixel values to Milli meter
    Public Shared Function PixToMm(Pixel As Integer, resolution As Integer) As Integer
        ' resolution must be non-zero. CInt rounds half to even. Example: 100 pixels at 300 dpi
        ' gives 8.47, returned as 8 mm.
        Return CInt(Pixel / resolution * 25.4)
    End Function

    ' convert Milli meter values to Pixel
    Public Shared Function MmToPix(MM As Integer, resolution As Integer) As Integer
        Return CInt(MM / 25.4 * resolution)
    End Function

    ' convert Pixel values to BaseMeasurementUnits
    Public Shared Function Pix2Bmu(pixVal As Integer, ByVal dpi As Integer) As Integer
        Dim ret As Integer
        If dpi <> 0 Then
            ' 1200 base units per inch. Example: 150 pixels at 300 dpi gives 600; a dpi of 0
            ' returns 0 instead of dividing.
            ret = CInt(pixVal * 1200 / dpi)
        Else
            ret = 0
        End If
        Return ret
    End Function

    ' convert BaseMeasurementUnits to Pixel
    Public Shared Function Bmu2Pix(bmuVal As Integer, ByVal dpi As Integer) As Integer
        Dim ret As Integer
        If dpi <> 0 Then
            ' Example: 600 base units at 300 dpi gives 600 / 4 = 150 pixels.
            ret = CInt(bmuVal / (CDbl(1200) / dpi))
        Else
            ret = 0
        End If
        Return ret
    End Function

End Class
