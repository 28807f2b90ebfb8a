' Shared helpers: a hidden dialog, created on first use, supplies bitmaps from its image list by
' index, and the current thread's culture name serves as the language.
Imports System.Drawing

Public Module modGlobal
    Friend Const ASSEMBLY_NAME = "Galtarix.Locator"
    Dim m_InvisibleDialog As dlgInvisible

    Private Function GetImage(ByVal Index As Integer) As Bitmap
        If Not m_InvisibleDialog Is Nothing Then
            Return m_InvisibleDialog.ImageList2.Images.Item(Index)
        End If
        ' Later calls reuse this dialog.
        m_InvisibleDialog = New dlgInvisible
        Return m_InvisibleDialog.ImageList2.Images.Item(Index)
    End Function

    Public Function GetLanguage() As String
        Return System.Threading.Thread.CurrentThread.CurrentCulture.Name
    End Function

End Module
