' Shows a project's warnings in a modal dialog, with upgrade warnings in one tree and every other
' type in the second. Start clears both trees and walks the warnings by index. It passes each
' warning to AddWarning, which builds a header node with child nodes, and then opens the dialog.
' Help opens from the Help button or F1, and both use one fixed context id.
Imports Infragistics.Win.UltraWinTree

Public Class frmWarnings

#Region "Constants"

    Private Const nCONTEXTID As Integer = 55

#End Region

    Public Sub Start(ByVal oProj As Galtarix.Cascade.Project.CscProject, ByVal oOwner As Form)

        Me.TreeUpgrade.Nodes.Clear()
        Me.TreeMisc.Nodes.Clear()
        Me.TreeUpgrade.Override.Multiline = Infragistics.Win.DefaultableBoolean.True
        Me.TreeMisc.Override.Multiline = Infragistics.Win.DefaultableBoolean.True
        ' Lets the form receive F1 before the focused tree does, so frmWarnings_KeyDown can open
        ' help.
        Me.KeyPreview = True

        Dim i As Integer
        Dim oWarn As Galtarix.Cascade.Project.CscProjectWarning

        For i = 0 To oProj.GetWarningCount - 1
            oWarn = oProj.GetWarning(i)
            If oWarn.Type = Galtarix.Cascade.Project.CscProjectWarningType.cscProjWarnUpgrade Then
                Call AddWarning(Me.TreeUpgrade, oWarn, i)
            Else
                Call AddWarning(Me.TreeMisc, oWarn, i)
            End If
        Next
        ' ShowDialog blocks, so Start returns only after the user closes the form.
        Call Me.ShowDialog(oOwner)
    End Sub

    Private Sub AddWarning(ByVal tree As Infragistics.Win.UltraWinTree.UltraTree, _
                          ByVal oWarn As Galtarix.Cascade.Project.CscProjectWarning, _
                          ByVal i As Integer)

        Dim oNodeMessage As UltraTreeNode
        Dim oNodeHeader As UltraTreeNode
        ' Node keys come from the warning index: warning 3 gets header "3", message "1003" and
        ' hint "2003".
        oNodeHeader = tree.Nodes.Add(i.ToString, oWarn.Header)
        oNodeHeader.LeftImages.Add(Me.picWarning.Image)
        oNodeMessage = oNodeHeader.Nodes.Add((i + 1000).ToString, oWarn.Message)
        oNodeMessage.LeftImages.Add(Me.picMessage.Image)
        ' The hint child is added only when the hint text is non-empty.
        If oWarn.Hints.Length > 0 Then
            oNodeMessage = oNodeHeader.Nodes.Add((i + 2000).ToString, oWarn.Hints)
            oNodeMessage.LeftImages.Add(Me.picHint.Image)
        End If
    End Sub

    Private Sub frmWarnings_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Leaves 90 pixels for images and indent, so a 400-wide tree wraps its multiline labels at
        ' 310.
        Me.TreeUpgrade.Override.MaxLabelWidth = Me.TreeUpgrade.Width - 90
        Me.TreeMisc.Override.MaxLabelWidth = Me.TreeMisc.Width - 90
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp( _
            nCONTEXTID, _
            "ProjectBuilder", _
            Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain.m_IOEM.RegSection), _
            "HelpRootPath", _
            modMain.m_IOEM.MsgBoxTitle)
    End Sub

    Private Sub frmWarnings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
