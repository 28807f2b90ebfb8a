' Shows a modal dialog where the user types or picks a rejection note, prefilled with the last
' note used, and hands it back to the caller. The choices are four resource strings plus up to ten
' recent notes read from per-user settings under the "Reject" section. ShowRejectDialog loads the
' arrays before filling the combo, which reads them. On OK the note moves to the front of the
' recent list, and both the list and the last note are written back. Help opens from the button or
' F1.
Imports Infragistics.Win.Misc
Public Class dlgRejectNote
    Inherits System.Windows.Forms.Form

    Private Const lCONTEXTID As Integer = 4004
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.AC7.DocumentReview.Module.dlgRejectNote_lng", GetType(dlgRejectNote).Module.Assembly)
    Private m_vPredefinedNotes(4) As String
    ''' <summary>
    ''' Recent notes, newest first in slot 0; an empty string marks an unused slot.
    ''' </summary>
    Private m_vRecentNotes(9) As String

    Private Const REJECT_SEC As String = "Reject"

    Public Shared Function DisplayRejectDialog(ByVal oParent As Windows.Forms.IWin32Window, ByRef RejectNote As String) As Boolean

        Using dlg As New dlgRejectNote
            ' The form is disposed once the modal call returns, and RejectNote is assigned only
            ' when the user confirms with OK.
            Return dlg.ShowRejectDialog(oParent, RejectNote)
        End Using

    End Function
    Public Function ShowRejectDialog(ByVal oParent As Windows.Forms.IWin32Window, ByRef RejectNote As String) As Boolean

        InitNotesArrays()
        InitRejectCombo()
        InitLastRejectNote()

        If Me.ShowDialog(oParent) = Windows.Forms.DialogResult.OK Then
            RejectNote = Me.txtRejectNote.Text
            SaveMRURejectNotes(RejectNote)
            Return True
        End If

        Return False

    End Function
    Private Sub InitNotesArrays()
        Dim i As Integer
        Dim sTmp As String

        'predefined notes
        m_vPredefinedNotes(0) = m_oResMgr.GetString("DefNote1")
        m_vPredefinedNotes(1) = m_oResMgr.GetString("DefNote2")
        m_vPredefinedNotes(2) = m_oResMgr.GetString("DefNote3")
        m_vPredefinedNotes(3) = m_oResMgr.GetString("DefNote4")

        'recent notes
        For i = 0 To 9
            ' A missing value comes back as the "" default, so that slot stays empty.
            sTmp = Galtarix.Shared.Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview", REJECT_SEC, "RecentNote" & CStr(i), "")
            If (Len(sTmp) > 0) Then
                m_vRecentNotes(i) = sTmp
            Else
                m_vRecentNotes(i) = ""
            End If
        Next


    End Sub
    Private Sub InitLastRejectNote()
        Dim sLastNote As String

        sLastNote = Galtarix.Shared.Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview", REJECT_SEC, "LastNote", "")
        txtRejectNote.Text = sLastNote

    End Sub
    Private Sub InitRejectCombo()
        Dim i As Integer

        ucePredefined.Items.Clear()

        ucePredefined.Items.Add(m_vPredefinedNotes(0))
        ucePredefined.Items.Add(m_vPredefinedNotes(1))
        ucePredefined.Items.Add(m_vPredefinedNotes(2))
        ucePredefined.Items.Add(m_vPredefinedNotes(3))

        ' Empty slots are skipped, so the combo lists the predefined notes first and then recent
        ' notes in recency order.
        For i = 0 To 9
            If (Len(m_vRecentNotes(i)) > 0) Then
                ucePredefined.Items.Add(m_vRecentNotes(i))
            End If
        Next

    End Sub
    Private Sub SaveMRURejectNotes(ByVal NewNote As String)
        Dim i As Integer

        If Len(NewNote) > 0 Then PushRejectNote(NewNote)

        ' LastNote is written even when empty, so confirming a blank note leaves the box blank
        ' next time.
        Galtarix.Shared.Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview", REJECT_SEC, "LastNote", NewNote)

        For i = 0 To 9
            ' Pushing only shifts entries and puts a non-empty note in slot 0, so a slot never
            ' turns empty once filled.
            If (Len(m_vRecentNotes(i)) > 0) Then
                Galtarix.Shared.Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview", REJECT_SEC, "RecentNote" & CStr(i), m_vRecentNotes(i))
            End If
        Next

    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Me.InternalShowHelp()
    End Sub
    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowHelp(0, lCONTEXTID, System.Reflection.Assembly.GetEntryAssembly, Main.m_IOEM.MsgBoxTitle, Main.m_sPrivateFolder)
    End Sub
    Private Sub dlgSelectLanguage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            Me.InternalShowHelp()
        End If
    End Sub

    Private Sub ucePredefined_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucePredefined.SelectionChangeCommitted
        ' The picked text is copied into the edit box, where the user can still change it before
        ' confirming.
        txtRejectNote.Text = ucePredefined.Text
    End Sub

    Private Sub PushRejectNote(ByVal NewNote As String)
        Dim i, idx As Integer

        'first check the predef list   
        For i = 0 To m_vPredefinedNotes.Length - 1
            ' A note that equals a predefined note is not added to the recent list.
            If m_vPredefinedNotes(i) = NewNote Then Exit Sub
        Next

        'see if it is already there in the recent array
        idx = m_vRecentNotes.Length - 1 'added to end
        For i = 0 To m_vRecentNotes.Length - 1
            ' The loop does not stop at the first hit, so the last matching slot is the one used;
            ' with no match, the oldest slot is overwritten.
            If m_vRecentNotes(i) = NewNote Then idx = i
        Next

        'starting with where our new node is or was, work down the array
        'so that every item is moved down one slot
        For i = idx - 1 To 0 Step -1
            m_vRecentNotes(i + 1) = m_vRecentNotes(i)
        Next

        'add the newest at top
        m_vRecentNotes(0) = NewNote

    End Sub


End Class
