Imports System.Windows.Forms
Imports Galtarix.Cascade.XDoc

Public Class HelperFunctions
    ''' <summary>
    ''' The root folder of the batch that a document belongs to; Nothing for a document outside a folder.
    ''' </summary>
    Public Shared Function GetRootFolder(ByVal oXDoc As CscXDocument) As CscXFolder
        If oXDoc Is Nothing OrElse oXDoc.ParentFolder Is Nothing Then Return Nothing
        Return oXDoc.ParentFolder.GetRootFolder()
    End Function

    ''' <summary>
    ''' The root folder of the batch that a folder belongs to (the folder itself for a root folder).
    ''' </summary>
    Public Shared Function GetRootFolder(ByVal oXFolder As CscXFolder) As CscXFolder
        Return oXFolder.GetRootFolder()
    End Function

    ''' <summary>
    ''' Handles application wide Statistic style counting.
    ''' </summary>
    ''' <param name="oXDocInfo"></param>
    ''' <param name="e"></param>
    Public Shared Sub CountKeyStroke(ByVal oXDocInfo As CscXDocInfo, ByVal e As KeyEventArgs)
        ' With no document info, the keystroke is ignored and nothing is counted.
        If oXDocInfo IsNot Nothing Then
            ' Pressing Alt, Ctrl or Shift alone adds nothing, but a combination such as Ctrl+C
            ' still counts once through its main key.
            If e.KeyCode <> Keys.Menu And e.KeyCode <> Keys.RMenu And _
                e.KeyCode <> Keys.LMenu And e.KeyCode <> Keys.Alt And _
                e.KeyCode <> Keys.Control And e.KeyCode <> Keys.ControlKey And e.KeyCode <> Keys.LControlKey And _
                e.KeyCode <> Keys.RControlKey And e.KeyCode <> Keys.Shift And _
                e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.LShiftKey And _
                e.KeyCode <> Keys.RShiftKey Then

                ' keep track of keystrokes-statistic
                With oXDocInfo.ActiveSessionStatistics()
                    .Keystrokes += 1
                End With
            End If
        End If
    End Sub
End Class
