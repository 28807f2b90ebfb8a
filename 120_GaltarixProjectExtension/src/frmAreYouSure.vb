' Confirmation form titled with MsgBoxTitle; on closing with chkHide checked it writes a
' HideAreYouSureMessage value under RegRoot's Settings key.
Imports System.ComponentModel
Imports System.Windows.Forms

Imports Galtarix.Transformation.Shared.Registry

Public Class frmAreYouSure


    Private Sub frmAreYouSure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MsgBoxTitle
    End Sub

    Private Sub frmAreYouSure_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If chkHide.Checked Then
            ' Writes the string "-1". An unchecked box writes nothing, so any value stored earlier
            ' stays in place.
            RegistryAccessor.Instance.SetValue(RegRoot & "\\Settings", "HideAreYouSureMessage", CLng(-1).ToString())
        End If
    End Sub

End Class
