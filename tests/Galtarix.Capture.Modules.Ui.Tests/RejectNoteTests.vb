Imports Infragistics.Win.UltraWinEditors

' In the capture host's collection for its registry of the test run's own.
<Collection("Capture host")>
Public Class RejectNoteTests

    Public Sub New(host As CaptureInstallation)
        ' The notes used last are kept per user (HKCU, which Mono keeps outside the test run's registry): start empty.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegistryRoot, False)
    End Sub

    Private Const RegistryRoot As String = "Software\Galtarix\Tests\Verification"

    ''' <summary>The operator types the note and presses OK; the notes the dialog offered are handed back.</summary>
    Private Shared Function Reject(typed As String) As List(Of String)
        Dim note As String = ""
        Dim offered As New List(Of String)
        Assert.True(WhenShown(
            Function() dlgRejectNote.DisplayRejectDialog(Nothing, New List(Of String) From {"Unreadable"}, note, RegistryRoot, "Verification", "", 4004),
            Sub(form)
                offered.AddRange(Find(Of UltraComboEditor)(form, "ucePredefined").Items.Cast(Of Infragistics.Win.ValueListItem)().Select(Function(item) CStr(item.DataValue)))
                Find(Of RichTextBox)(form, "txtRejectNote").Text = typed
                form.DialogResult = DialogResult.OK
            End Sub))
        Assert.Equal(typed, note)
        Return offered
    End Function

    <Fact>
    Public Sub RejectWithAnEmptyNoteKeepsTheRecentNotesAsTheyWere()
        Reject("Stapled pages")
        Reject("Torn page")
        Assert.Equal({"Unreadable", "Torn page", "Stapled pages"}, Reject(""))

        Assert.Equal({"Unreadable", "Torn page", "Stapled pages"}, Reject("Torn page"))
    End Sub

End Class
