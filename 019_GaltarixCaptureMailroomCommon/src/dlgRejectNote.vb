' Shows a modal dialog where the user types a reject note or picks one from a combo, and returns
' the note to the caller. The combo lists the caller's predefined notes, then up to ten recently
' used notes read from the registry under RegistryRoot\Reject, and the text box starts with the
' last saved note. On OK the note is returned by reference, moved to the top of the recent list
' and written back to the registry. Help settings are stored on the instance before the dialog
' opens so that the help button and F1 can use them.
Imports Galtarix.Mailroom.Common
Imports Galtarix.Transformation.Shared
Imports System.Windows.Forms

Public Class dlgRejectNote

    '*****************************************************************************
    ' File Name:
    '       dlgRejectNote.vb
    '
    ' Description:
    '       Dialog for typing or selecting a reject note
    '*****************************************************************************

#Region "Class level data members"

    Private Const REJECT_SEC As String = "Reject"
    Private m_nCONTEXTID As Integer = 4004
    Private m_sMsgBoxTitle As String = ""
    Private m_sPrivateFolder As String = ""
    Private m_sModuleName As String = ""
    Private m_WebhelpRegKey As String
    Private m_WebHelpRegValueName As String

    Dim m_vPredefinedNotes As List(Of String)   'Predefined reject notes
    ''' <summary>
    ''' Ten slots, indexes 0 to 9, with index 0 the most recent; an empty string marks an unused
    ''' slot. Slot i is stored in the registry as value "RecentNote" &amp; i.
    ''' </summary>
    Dim m_vRecentNotes(9) As String             'Most-recently used reject notes

#End Region

#Region "Public functions"

    Public Shared Function DisplayRejectDialog( _
     ByVal oParent As IWin32Window, _
     ByVal sRejectNotes As List(Of String), _
     ByRef RejectNote As String, _
     ByVal RegistryRoot As String, _
     ByVal sMsgBoxTitle As String, _
     ByVal sPrivateFolder As String, _
     ByVal nHelpContextID As Integer, _
     ByVal sModuleName As String, _
     ByVal sWebhelpRegKey As String, _
     ByVal sWebHelpRegValueName As String _
     ) As Boolean

        ' Reject dialog creator    

        Using oDlgRejectNote As New dlgRejectNote
            ' The Using block disposes the dialog after it closes, so callers get only the Boolean
            ' result and the ByRef note.
            DisplayRejectDialog = oDlgRejectNote.ShowRejectDialog( _
                oParent, sRejectNotes, RejectNote, RegistryRoot, sMsgBoxTitle, sPrivateFolder, nHelpContextID, sModuleName, sWebhelpRegKey, sWebHelpRegValueName)
        End Using

    End Function

#End Region

#Region "Dialog properties"

    Public Property WebHelpRegValueName() As String
        Get
            Return Me.m_WebHelpRegValueName
        End Get
        Set(ByVal value As String)
            Me.m_WebHelpRegValueName = value
        End Set
    End Property

    Public Property WebhelpRegKey() As String
        Get
            Return Me.m_WebhelpRegKey
        End Get
        Set(ByVal value As String)
            Me.m_WebhelpRegKey = value
        End Set
    End Property

    ' Title that will be used if a message box is shown
    Public Property MsgBoxTitle() As String
        Get
            Return m_sMsgBoxTitle
        End Get
        Set(ByVal Value As String)
            m_sMsgBoxTitle = Value
        End Set
    End Property

    Private Property ModuleName() As String
        Get
            Return m_sModuleName
        End Get
        Set(ByVal Value As String)
            m_sModuleName = Value
        End Set
    End Property

    Private Property PrivateFolder() As String
        Get
            Return m_sPrivateFolder
        End Get
        Set(ByVal Value As String)
            m_sPrivateFolder = Value
        End Set
    End Property

    Private Property HelpContextID() As Integer
        Get
            Return m_nCONTEXTID
        End Get
        Set(ByVal Value As Integer)
            m_nCONTEXTID = Value
        End Set
    End Property

#End Region

#Region "Public functions"

    Function ShowRejectDialog( _
        ByVal oParent As IWin32Window, _
        ByVal sRejectNotes As List(Of String), _
        ByRef RejectNote As String, _
        ByVal RegistryRoot As String, _
        ByVal sMsgBoxTitle As String, _
        ByVal sPrivateFolder As String, _
        ByVal nHelpContextID As Integer, _
        ByVal sModuleName As String, _
        ByVal sWebhelpRegKey As String, _
        ByVal sWebHelpRegValueName As String) As Boolean

        ' Sets class level variables, initializes data,
        ' shows the dialog, and returns the result

        InitNotesArrays(sRejectNotes, RegistryRoot)
        ' Must run after InitNotesArrays, because it fills the combo from both arrays.
        InitRejectCombo()
        InitLastRejectNote(RegistryRoot)

        ' These are set before ShowDialog so the help button and F1 handler see the caller's help
        ' context, module name and registry settings.
        MsgBoxTitle = sMsgBoxTitle
        PrivateFolder = sPrivateFolder
        HelpContextID = nHelpContextID
        ModuleName = sModuleName
        WebhelpRegKey = sWebhelpRegKey
        WebHelpRegValueName = sWebHelpRegValueName

        ' On any result other than OK, RejectNote is left as passed in and nothing is written to
        ' the registry.
        If ShowDialog(oParent) = System.Windows.Forms.DialogResult.OK Then
            RejectNote = txtRejectNote.Text
            ' The note is saved exactly as typed; an empty note still overwrites LastNote but is
            ' not added to the recent list.
            SaveMRURejectNotes(RejectNote, RegistryRoot)
            ShowRejectDialog = True
        Else
            ShowRejectDialog = False
        End If

    End Function

#End Region


#Region "Class initialization functions"

    Private Sub InitNotesArrays( _
        ByVal sRejectNotes As List(Of String), _
        ByVal sRegistryRoot As String)

        ' Initialize the predefined and recently-used
        ' notes arrays.

        Dim i As Integer
        Dim sNote As String

        m_vPredefinedNotes = sRejectNotes

        For i = 0 To 9
            ' A missing registry value comes back as the "" default, so that slot stays empty.
            sNote = Registry.RegistryAccessor.Instance.GetValue(sRegistryRoot & "\" & REJECT_SEC, "RecentNote" & i, "")
            If Len(sNote) > 0 Then
                m_vRecentNotes(i) = sNote
            Else
                m_vRecentNotes(i) = ""
            End If
        Next

    End Sub

    Private Sub InitLastRejectNote(ByVal sRegistryRoot As String)

        Dim sLastNote As String = Registry.RegistryAccessor.Instance.GetValue(sRegistryRoot & "\" & REJECT_SEC, "LastNote", "")
        txtRejectNote.Text = sLastNote

    End Sub

    Private Sub InitRejectCombo()

        Dim i As Integer

        ' Initialize the combo by clearing any 
        ' existing entries and adding the predefined notes
        ' followed by the MRU notes

        ucePredefined.Items.Clear()
        ' Predefined notes may be Nothing, in which case the combo holds only recent notes.
        If m_vPredefinedNotes IsNot Nothing Then
            For i = 0 To m_vPredefinedNotes.Count - 1
                ucePredefined.Items.Add(m_vPredefinedNotes(i))
            Next
        End If

        ' Recent notes are appended after the predefined ones, and empty slots are skipped so no
        ' blank entries appear.
        For i = 0 To 9
            If Len(m_vRecentNotes(i)) > 0 Then
                ucePredefined.Items.Add(m_vRecentNotes(i))
            End If
        Next

    End Sub

#End Region

#Region "Reject notes MRU"

    Private Sub SaveMRURejectNotes( _
            ByVal NewNote As String, _
            ByVal sRegistryRoot As String)

        Dim i As Integer

        If Len(NewNote) > 0 Then PushRejectNote(NewNote)
        ' LastNote is written even when empty, so the next dialog then opens with a blank text
        ' box.
        Registry.RegistryAccessor.Instance.SetValue(sRegistryRoot & "\" & REJECT_SEC, "LastNote", NewNote)
        For i = 0 To 9
            ' Only filled slots are written; a push only shifts notes down and never empties a
            ' filled slot.
            If Len(m_vRecentNotes(i)) > 0 Then
                Registry.RegistryAccessor.Instance.SetValue(sRegistryRoot & "\" & REJECT_SEC, "RecentNote" & i, m_vRecentNotes(i))
            End If
        Next

    End Sub

#End Region

#Region "Event handlers"

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        InternalShowHelp()

    End Sub

    Private Sub InternalShowHelp()

        ' The help registry path is built from the stored key, and the stored context ID, module
        ' name, value name and title are passed along with it.
        Galtarix.Shared.modHelp.ShowWebHelp(m_nCONTEXTID, m_sModuleName, modMain.GetWebHelpRegistryPath(Me.m_WebhelpRegKey), Me.m_WebHelpRegValueName, m_sMsgBoxTitle)

    End Sub

    Private Sub dlgSelectLanguage_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        ' F1 opens the same help as the Help button.
        If e.KeyCode = Keys.F1 Then InternalShowHelp()

    End Sub

    Private Sub ucePredefined_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucePredefined.SelectionChangeCommitted

        ' Copies the chosen entry into the editable text box, which is the only source of the
        ' returned note.
        txtRejectNote.Text = ucePredefined.Text

    End Sub

#End Region

#Region "Reject note stack functions"

    ''' <summary>
    ''' Moves NewNote to slot 0 and shifts older notes down one place, so each note appears only
    ''' once in the list.
    ''' </summary>
    Private Sub PushRejectNote(ByVal NewNote As String)

        ' Push the new reject note on the top of the MRU stack.
        Dim i As Integer
        Dim nIndex As Integer

        ' First, check to see if it's one of the predefined
        ' notes. If so, no need to save it as most-recently used
        If m_vPredefinedNotes IsNot Nothing Then
            ' A note that matches a predefined note is never recorded, because it is already
            ' listed in the combo.
            For i = 0 To m_vPredefinedNotes.Count - 1
                If m_vPredefinedNotes(i) = NewNote Then
                    Exit Sub
                End If
            Next
        End If

        ' Find the last item in the list, or the first
        ' occurrence of NewNote
        nIndex = m_vRecentNotes.Length - 1
        ' The loop does not exit early, so nIndex ends at the highest slot that holds NewNote.
        For i = 0 To m_vRecentNotes.Length - 1
            If m_vRecentNotes(i) = NewNote Then
                nIndex = i
            End If
        Next

        ' Move all the items in the list up
        For i = nIndex - 1 To 0 Step -1
            m_vRecentNotes(i + 1) = m_vRecentNotes(i)
        Next

        ' Finally, add NewNote to the top of the list
        m_vRecentNotes(0) = NewNote

    End Sub

#End Region

End Class
