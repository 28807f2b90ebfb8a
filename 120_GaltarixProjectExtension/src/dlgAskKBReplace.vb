' Asks the user, in a modal dialog, whether an existing knowledge base should be replaced by a new
' one, showing each one's document count and last-write time. AskToReplaceKB creates the form,
' lets ShowReplaceDialog fill the labels and run it, then disposes it and returns the answer.
Imports System.IO
Imports Galtarix.Cascade.Project

Public Class dlgAskKBReplace

    ' ask the user to replace the knowledge base from an existing project
    Public Shared Function AskToReplaceKB( _
        ByVal OldFileInfo As FileInfo, _
        ByVal OldKBInfo As CscKnowledgeBaseInfo, _
        ByVal NewFileInfo As FileInfo, _
        ByVal NewKBInfo As CscKnowledgeBaseInfo, _
        ByVal oParent As IWin32Window) As Boolean

        Dim dlg As New dlgAskKBReplace
        Dim fRet As Boolean

        fRet = dlg.ShowReplaceDialog(OldFileInfo, OldKBInfo, NewFileInfo, NewKBInfo, oParent)
        ' Disposed only after the answer is read, because a form shown with ShowDialog is hidden,
        ' not disposed, when it closes.
        dlg.Dispose()
        Return fRet

    End Function

    Public Function ShowReplaceDialog( _
        ByVal OldFileInfo As FileInfo, _
        ByVal OldKBInfo As CscKnowledgeBaseInfo, _
        ByVal NewFileInfo As FileInfo, _
        ByVal NewKBInfo As CscKnowledgeBaseInfo, _
        ByVal oParent As IWin32Window) As Boolean

        lblMsg1.Text = String.Format(dlgAskKBReplace_lng.Msg1, OldFileInfo.Name)

        lblOldDocCount.Text = String.Format(dlgAskKBReplace_lng.MsgDocCount, OldKBInfo.DocumentCount.ToString)
        lblOldModified.Text = String.Format(dlgAskKBReplace_lng.MsgModified, OldFileInfo.LastWriteTime.ToString("F"))

        lblNewDocCount.Text = String.Format(dlgAskKBReplace_lng.MsgDocCount, NewKBInfo.DocumentCount.ToString)
        lblNewModified.Text = String.Format(dlgAskKBReplace_lng.MsgModified, NewFileInfo.LastWriteTime.ToString("F"))

        picOldType1.Visible = True
        picNewType1.Visible = True

        ' Any result other than Yes, including closing the window, counts as a refusal.
        If ShowDialog(oParent) = Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If

    End Function
End Class
