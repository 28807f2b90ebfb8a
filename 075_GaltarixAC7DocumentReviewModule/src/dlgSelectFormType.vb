' Lets the user pick one form type from an ACSetup in a modal dialog and returns its name.
' SelectFormType fills the tree with a "<None>" entry followed by every form type, preselects a
' node, shows the dialog, then reads the selected node. A left double-click in the tree closes the
' dialog with OK.
Imports Galtarix.AC7.BatchDef

Public Class dlgSelectFormType
    Private m_sNone As String = "<None>"

    Public Function SelectFormType(ByVal oACSetup As ACSetup, ByRef bCanceled As Boolean, ByVal pOwnerForm As Form, _
        Optional ByVal sSelectedFormType As String = "") As String
        Dim oFormType As ACFormType
        Dim oTreeNode As TreeNode
        Dim oSelectedTreeNode As TreeNode = Nothing
        Dim i As Integer

        bCanceled = False
        oTreeNode = trvFormTypes.Nodes.Add(m_sNone)
        oTreeNode.Tag = Nothing
        With oACSetup.GetACFormTypes

            For i = 0 To .Count - 1
                oFormType = .Item(i)
                oTreeNode = trvFormTypes.Nodes.Add(oFormType.Name)
                If oFormType.Name = sSelectedFormType Then oSelectedTreeNode = oTreeNode
                oTreeNode.Tag = oFormType
            Next i
        End With
        ' With no name requested, index 1 (the first real type, after "<None>") is preselected; an
        ' unmatched name leaves no selection.
        If Len(sSelectedFormType) = 0 Then
            If trvFormTypes.Nodes.Count > 1 Then
                trvFormTypes.SelectedNode = trvFormTypes.Nodes(1)
            End If
        Else
            trvFormTypes.SelectedNode = oSelectedTreeNode
        End If
        trvFormTypes.Select()
        ' Cancel only sets the flag; the selected node's text is still returned below.
        If Me.ShowDialog(pOwnerForm) = DialogResult.Cancel Then
            bCanceled = True
        End If
        If trvFormTypes.SelectedNode Is Nothing Then
            bCanceled = True
            Return Nothing
        End If

        ' Choosing "<None>" returns Nothing without setting bCanceled, which is how callers tell
        ' it apart from a cancel.
        If trvFormTypes.SelectedNode.Text = m_sNone Then
            Return Nothing
        Else
            Return trvFormTypes.SelectedNode.Text
        End If

    End Function

    Private Sub utrFormTypes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvFormTypes.MouseDown
        If e.Clicks = 2 And e.Button = MouseButtons.Left Then
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
