''' <summary>
''' The hidden form whose image list modGlobal hands out images from. It is never shown.
''' </summary>
Friend Class dlgInvisible
    Inherits Form

    Friend ImageList2 As New ImageList()
End Class
