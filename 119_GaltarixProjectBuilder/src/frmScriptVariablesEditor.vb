' Lets the user edit the key/value pairs of either the project's script variables or its script
' resources in a grid, then applies the differences to that same collection. Display takes a
' snapshot of the collection, fills the grid and shows the form modally. When OK is pressed,
' FormClosing checks the rows. Only after an accepted OK does Display compare the snapshot with
' the grid and call Delete, Add or Set for each difference, returning True when at least one such
' call was made.
Imports Galtarix.Cascade.Project

''' <summary>
''' Edits the project's script variables (or its script resources): a grid of keys and values. OK writes the
''' changes back to the project; Display tells whether anything changed.
''' </summary>
Public Class frmScriptVariablesEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses which of the project's two collections Display edits, and the window caption.
    ''' </summary>
    Public Enum DisplayMode
        ModeVariables
        ModeResources
    End Enum

    ''' <summary>
    ''' The grid itself adds and deletes rows; its empty new row at the end is skipped whenever rows
    ''' are read.
    ''' </summary>
    Private ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = True, .AllowUserToDeleteRows = True}
    Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
    ''' <summary>
    ''' OK carries DialogResult OK, so clicking it starts closing the form, which FormClosing may
    ''' cancel.
    ''' </summary>
    Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Size = New Size(520, 400)
        StartPosition = FormStartPosition.CenterParent
        Grid.Columns.Add("Key", frmScriptVariablesEditor_lng.ColKey)
        Grid.Columns.Add("Value", frmScriptVariablesEditor_lng.ColValue)
        Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        ButtonPanel.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(Grid)
        Controls.Add(ButtonPanel)
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>Shows the variables (or resources) of the project; True where OK changed them.</summary>
    Public Function Display(ByVal oProject As CscProject, ByVal Mode As DisplayMode) As Boolean
        ' Every change below goes to this one collection, chosen by Mode.
        Dim oVariables As CscScriptVariables = If(Mode = DisplayMode.ModeVariables, oProject.ScriptVariables, oProject.ScriptResources)
        Text = If(Mode = DisplayMode.ModeVariables, "Script Variables", "Script Resources")
        ' Snapshot taken before editing; a key that occurs twice in the collection keeps its last
        ' value here.
        Dim Before As New Dictionary(Of String, String)
        For i As Integer = 0 To oVariables.Count - 1
            Dim oVariable As CscScriptVariable = oVariables.get_ItemByIndex(i)
            Before(oVariable.Key) = oVariable.Value
            Grid.Rows.Add(oVariable.Key, oVariable.Value)
        Next
        ' Cancel or the close box returns False and leaves the collection untouched.
        If ShowDialog() <> DialogResult.OK Then Return False

        Dim After As New Dictionary(Of String, String)
        For Each oRow As DataGridViewRow In Grid.Rows
            Dim sKey As String = CStr(oRow.Cells(0).Value)
            ' Rows with empty keys are dropped, and an empty value cell becomes an empty string,
            ' so a row "Path" with no value is stored as "Path" = "".
            If Not oRow.IsNewRow AndAlso Not String.IsNullOrEmpty(sKey) Then After(sKey) = If(CStr(oRow.Cells(1).Value), "")
        Next
        Dim bChanged As Boolean = False
        ' Keys are compared case-sensitively in both dictionaries, so renaming "Path" to "path"
        ' deletes "Path" here and adds "path" below.
        For Each sKey As String In Before.Keys
            If Not After.ContainsKey(sKey) Then
                oVariables.Delete(sKey)
                bChanged = True
            End If
        Next
        ' A key kept with the same value makes no call; only new keys and changed values are
        ' written.
        For Each oPair As KeyValuePair(Of String, String) In After
            If Not Before.ContainsKey(oPair.Key) Then
                oVariables.Add(oPair.Key, oPair.Value)
                bChanged = True
            ElseIf Before(oPair.Key) <> oPair.Value Then
                oVariables.Set(oPair.Key, oPair.Value)
                bChanged = True
            End If
        Next
        Return bChanged
    End Function

    ''' <summary>OK refuses a row without a key, or with the key of a row above it, with its message; the dialog stays open.</summary>
    Private Sub frmScriptVariablesEditor_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only OK is checked, so Cancel and the close box are never held back.
        If DialogResult <> DialogResult.OK Then Exit Sub
        ' Case-insensitive, so "Path" and "PATH" count as the same key and the later row is
        ' refused.
        Dim Keys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each oRow As DataGridViewRow In Grid.Rows
            If oRow.IsNewRow Then Continue For
            Dim sKey As String = CStr(oRow.Cells(0).Value)
            Dim sMessage As String = Nothing
            If String.IsNullOrEmpty(sKey) Then
                sMessage = frmScriptVariablesEditor_lng.EmptyKey
            ElseIf Not Keys.Add(sKey) Then
                sMessage = frmScriptVariablesEditor_lng.KeyAlreadyExists
            End If
            If sMessage IsNot Nothing Then
                MessageBox.Show(sMessage, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The offending key cell becomes current so it can be corrected; only the first
                ' bad row is reported.
                Grid.CurrentCell = oRow.Cells(0)
                e.Cancel = True
                Exit Sub
            End If
        Next
    End Sub

End Class
