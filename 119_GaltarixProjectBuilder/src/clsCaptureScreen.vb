' Copies a rectangle of the screen into one shared bitmap exposed as CapturedScreen. Each call
' replaces that bitmap and disposes the previous one, so an older reference must not be used
' afterwards.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Public Class clsCaptureScreen

    Private Shared _capturedScreen As Bitmap = Nothing
    Public Shared ReadOnly Property CapturedScreen As Bitmap
        Get
            Return _capturedScreen
        End Get
    End Property


    Public Shared Function CaptureScreen(ByVal sourceWidth As Integer, ByVal sourceHeight As Integer, ByVal sourceLeft As Integer, ByVal sourceTop As Integer) As Boolean

        Try
            ' Trims an inset border, e.g. width 800 and height 600 at (100,50) copies 791x592
            ' pixels starting at screen point (105,54).
            Dim sourceSize As Size = New Size(sourceWidth - 9, sourceHeight - 8)
            Dim previous As Bitmap = _capturedScreen
            _capturedScreen = New Bitmap(sourceSize.Width, sourceSize.Height)
            If previous IsNot Nothing Then previous.Dispose()

            Using graph As Graphics = Graphics.FromImage(_capturedScreen)
                graph.CopyFromScreen(New Point(sourceLeft + 5, sourceTop + 4), New Point(0, 0), sourceSize)
            End Using
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
