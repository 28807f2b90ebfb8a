' Shows one image file scaled to fit the dialog, with its file name, and disposes the previously
' shown image whenever a new one is loaded or the dialog is cleared.
Imports System.IO

Public Class dlgDisplayResultMatrixImage

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub dlgDisplayResultMatrixImage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only shrinks, never grows: a 2000-pixel-wide dialog on a 1920-pixel working area becomes
        ' 1920.
        If Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        End If
        If Me.Height > Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    Friend Sub LoadImage(imgPath As String)
        Try
            Dim sourceImg As Image
            ' FileShare.ReadWrite allows opening a file that another process still has open for
            ' writing.
            Using filestream As New FileStream(imgPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using streamImg As New Bitmap(filestream)
                    ' A Bitmap built on a stream needs that stream kept open, so a copy is taken
                    ' that outlives both Using blocks.
                    sourceImg = New Bitmap(streamImg)
                End Using
            End Using
            ' Swapping before disposing means the PictureBox never holds a disposed image.
            Dim oldImg As Image = PictureBox1.Image
            PictureBox1.Image = sourceImg
            If oldImg IsNot Nothing Then oldImg.Dispose()
            PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
            lblFileName.Text = Path.GetFileName(imgPath)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Friend Sub Clear()
        ' Same swap-then-dispose order as LoadImage, leaving no image and an empty name.
        Dim oldImg As Image = PictureBox1.Image
        PictureBox1.Image = Nothing
        If oldImg IsNot Nothing Then oldImg.Dispose()
        lblFileName.Text = String.Empty
    End Sub

End Class
