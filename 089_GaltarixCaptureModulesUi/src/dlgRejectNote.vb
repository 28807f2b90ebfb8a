' Collects a rejection note from the user in a modal dialog and keeps a most-recently-used list of
' notes in the registry, under a "Reject" subkey of a root the caller supplies. ShowRejectDialog
' loads ten RecentNote slots and fills the combo with the caller's predefined notes followed by
' the non-empty recent ones. It can also pre-fill the text with LastNote before showing the
' dialog. Only on OK is the note returned, moved to the front of the recent list, and written back
' along with LastNote. F1 and the Help button raise ShowHelp.
Imports Galtarix.Transformation.Shared.Registry

Public Class dlgRejectNote
   Inherits System.Windows.Forms.Form

   Private m_nCONTEXTID As Integer = 4004
   Private m_vPredefinedNotes As List(Of String)
   ''' <summary>
   ''' Ten slots, indexes 0 to 9, newest first; an empty string marks an unused slot.
   ''' </summary>
   Private m_vRecentNotes(9) As String
   Private Const REJECT_SEC As String = "Reject"
   Public Property MsgBoxTitle As String = ""
   Private Property PrivateFolder As String = ""
   Public Event ShowHelp(ByVal topicId As Integer)

   Private Property HelpContextID() As Integer
       Get
           Return m_nCONTEXTID
       End Get
       Set(ByVal Value As Integer)
           m_nCONTEXTID = Value
       End Set
   End Property

   ''' <summary>
   ''' The Using block disposes the dialog once it returns. RejectNote is assigned only when the
   ''' user clicks OK; otherwise it keeps the caller's value and False is returned.
   ''' </summary>
   Public Shared Function DisplayRejectDialog(ByVal oParent As IWin32Window, ByVal sRejectNotes As List(Of String), ByRef RejectNote As String, ByVal RegistryRoot As String, ByVal sMsgBoxTitle As String, ByVal sPrivateFolder As String, ByVal nHelpContextID As Integer) As Boolean
       Dim bReturn As Boolean
       Using dlgReject As New dlgRejectNote
           bReturn = dlgReject.ShowRejectDialog(oParent, sRejectNotes, RejectNote, RegistryRoot, sMsgBoxTitle, sPrivateFolder, nHelpContextID)
       End Using
       Return bReturn
   End Function

   Public Function ShowRejectDialog(ByVal oParent As IWin32Window, ByVal sRejectNotes As List(Of String), ByRef RejectNote As String, ByVal RegistryRoot As String, ByVal sMsgBoxTitle As String, ByVal sPrivateFolder As String, ByVal nHelpContextID As Integer) As Boolean
       ' Defaults bCopyLastRejectNote to True, so the last saved note is pre-filled.
       Return ShowRejectDialog(oParent, sRejectNotes, RejectNote, RegistryRoot, sMsgBoxTitle, sPrivateFolder, nHelpContextID, True)
   End Function

   ' Overload for the Reject dialog to handle 'CopyLastRejectNote' module setting
   Public Function ShowRejectDialog(ByVal oParent As IWin32Window, ByVal sRejectNotes As List(Of String), ByRef RejectNote As String, ByVal RegistryRoot As String, ByVal sMsgBoxTitle As String, ByVal sPrivateFolder As String, ByVal nHelpContextID As Integer, ByVal bCopyLastRejectNote As Boolean) As Boolean
       ' The arrays must be loaded first because InitRejectCombo reads them to build the list.
       InitNotesArrays(sRejectNotes, RegistryRoot)

       InitRejectCombo()

       'Optionally not copy last DMS reject note on reject
       If bCopyLastRejectNote Then
           InitLastRejectNote(RegistryRoot)
       End If

       Me.MsgBoxTitle = sMsgBoxTitle
       Me.PrivateFolder = sPrivateFolder
       Me.HelpContextID = nHelpContextID

       ' Any result other than OK, such as closing the window, saves nothing to the registry.
       If Me.ShowDialog(oParent) = DialogResult.OK Then

           RejectNote = txtRejectNote.Text

           ' Add this note the the MRU Reject Notes
           SaveMRURejectNotes(RejectNote, RegistryRoot)

           ShowRejectDialog = True
       Else
           ShowRejectDialog = False
       End If

   End Function

   Private Sub InitNotesArrays(ByVal sRejectNotes As List(Of String), ByVal sRegistryRoot As String)
       Dim i As Integer
       Dim sNote As String

       m_vPredefinedNotes = sRejectNotes

       ' Initialize from MRU Reject Notes
       For i = 0 To 9
           sNote = RegistryAccessor.Instance.GetValue(sRegistryRoot + "\" + REJECT_SEC, "RecentNote" & i, "")
           ' Len treats Nothing as 0, so both a missing value and an empty value leave the slot as
           ' an empty string.
           If Len(sNote) > 0 Then
               m_vRecentNotes(i) = sNote
           Else
               m_vRecentNotes(i) = ""
           End If
       Next
   End Sub

   Private Sub InitLastRejectNote(ByVal sRegistryRoot As String)
       Dim sNote As String
       sNote = RegistryAccessor.Instance.GetValue(sRegistryRoot + "\" + REJECT_SEC, "LastNote", "")
       ' Display Last Reject Note
       txtRejectNote.Text = sNote
   End Sub

   Private Sub InitRejectCombo()
       Dim i As Integer
       ucePredefined.Items.Clear()
       If Not m_vPredefinedNotes Is Nothing Then
           For i = 0 To m_vPredefinedNotes.Count - 1
               ucePredefined.Items.Add(m_vPredefinedNotes(i))
           Next
       End If

       ' Recent notes come after the predefined ones and empty slots are skipped, so at most ten
       ' recent entries are added.
       For i = 0 To 9
           If Len(m_vRecentNotes(i)) > 0 Then
               ucePredefined.Items.Add(m_vRecentNotes(i))
           End If
       Next
   End Sub

   Private Sub SaveMRURejectNotes(ByVal NewNote As String, ByVal sRegistryRoot As String)
       Dim i As Integer

       ' Add a new note to the MRU list
       PushRejectNote(NewNote)

       ' Save in registry
       RegistryAccessor.Instance.SetValue(sRegistryRoot + "\" + REJECT_SEC, "LastNote", NewNote)

       For i = 0 To 9
           If Len(m_vRecentNotes(i)) > 0 Then
               RegistryAccessor.Instance.SetValue(sRegistryRoot + "\" + REJECT_SEC, "RecentNote" & i, m_vRecentNotes(i))
           End If
       Next
   End Sub

   Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
       InternalShowHelp()
   End Sub

   Private Sub InternalShowHelp()
       RaiseEvent ShowHelp(m_nCONTEXTID)
   End Sub

   Private Sub dlgSelectLanguage_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
       If e.KeyCode = Keys.F1 Then
           InternalShowHelp()
       End If
   End Sub

   Private Sub ucePredefined_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucePredefined.SelectionChangeCommitted
       ' The choice is copied into the editable text box; the box text, not the combo, becomes the
       ' returned note.
       txtRejectNote.Text = ucePredefined.Text
   End Sub

   Private Sub PushRejectNote(ByVal NewNote As String)
       Dim i As Integer, nReject As Integer

       ' Empty notes, and notes exactly equal to a predefined note, are kept out of the recent
       ' list.
       If Len(NewNote) = 0 Then
           Exit Sub
       End If

       ' If the new note is a predefined note, then we don't want to add it
       If Not m_vPredefinedNotes Is Nothing Then
           For i = 0 To m_vPredefinedNotes.Count - 1
               If m_vPredefinedNotes(i) = NewNote Then
                   Exit Sub
               End If
           Next
       End If

       ' Check if the note exists
       nReject = m_vRecentNotes.Length - 1

       ' An existing copy of the note sets the shift end to its index instead; if there are
       ' duplicates, the last match wins.
       For i = 0 To m_vRecentNotes.Length - 1
           If m_vRecentNotes(i) = NewNote Then
               nReject = i
           End If
       Next

       ' Slots 0 to nReject-1 move down one, overwriting the old copy. Example: with [A,B,C,D,…],
       ' pushing C finds index 2, copies B into 2 and A into 1, then puts C in 0, giving
       ' [C,A,B,D,…].
       For i = nReject - 1 To 0 Step -1
           m_vRecentNotes(i + 1) = m_vRecentNotes(i)
       Next

       m_vRecentNotes(0) = NewNote

   End Sub

End Class
