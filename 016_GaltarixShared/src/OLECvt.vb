''' <summary>
''' Converts a .NET image to the picture that the Memphis grid and viewer controls take for a cell or item
''' (an OLE IPictureDisp, which AxHost makes for ActiveX controls). The controls of this build are .NET controls
''' that take the image as it is, so the picture is the image itself.
''' </summary>
Public NotInheritable Class OLECvt

    Private Sub New()
    End Sub

    Public Shared Function ToOLE_IPictureDisp(ByVal image As System.Drawing.Image) As Object
        Return image
    End Function

End Class
