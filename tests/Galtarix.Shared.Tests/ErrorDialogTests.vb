' Checks the error dialog through WhenShown, whose single action reads the title, the message
' label and, after Details is clicked, the details text, then clicks a button whose result comes
' back from the show call. The first test uses the overload that offers Abort and returns Abort;
' the second passes an owner form and False, which hides Abort, so OK is the way out.
Imports Galtarix.Shared

Public Class ErrorDialogTests

    ''' <summary>
    ''' The exception is thrown and caught instead of only being constructed, so it gets a stack
    ''' trace naming this method; the details assertion on "Thrown" depends on that.
    ''' </summary>
    Private Shared Function Thrown() As Exception
        Try
            Throw New InvalidOperationException("The view folder is read-only.", New UnauthorizedAccessException("Access denied."))
        Catch ex As Exception
            Return ex
        End Try
    End Function

    <Fact>
    Public Sub ErrorDialogShowsMessageAndDetailsAndOffersToEndTheApplication()
        Dim ex As Exception = Thrown()
        ' The name passed here is the one the dialog title is expected to show.
        InitAppInfo("Project Builder")
        Dim title As String = Nothing, message As String = Nothing, details As String = Nothing, detailsShown As Boolean

        Dim result As DialogResult = WhenShown(
            Function() dlgErrorMessage.ShowErrorEx(ex, "", "Failed to create view, because:"),
            Sub(dlg)
                title = dlg.Text
                message = Find(Of Label)(dlg, "lblMessage").Text
                Find(Of Button)(dlg, "btnDetails").PerformClick()
                details = Find(Of TextBox)(dlg, "txtDetails").Text
                detailsShown = Find(Of TextBox)(dlg, "txtDetails").Visible
                Find(Of Button)(dlg, "btnAbort").PerformClick()
            End Sub)

        Assert.Equal(DialogResult.Abort, result)
        Assert.Equal("Project Builder", title)
        ' The caption text and the outer exception's message are joined by a newline; the inner
        ' exception's text appears only in the details box.
        Assert.Equal("Failed to create view, because:" & Environment.NewLine & "The view folder is read-only.", message)
        Assert.True(detailsShown)
        ' Details hold the full exception text, so both the outer and the inner exception types
        ' and messages can be found there.
        Assert.Contains("System.InvalidOperationException: The view folder is read-only.", details)
        Assert.Contains("System.UnauthorizedAccessException: Access denied.", details)
        Assert.Contains("Thrown", details)
    End Sub

    <Fact>
    Public Sub WithoutAbortTheErrorDialogOnlyCloses()
        Dim abortVisible As Boolean = True, message As String = Nothing, title As String = Nothing

        Dim result As DialogResult = WhenShown(
            Function() dlgErrorMessage.ShowErrorEx(Thrown(), New Form(), "Locator", "", False),
            Sub(dlg)
                title = dlg.Text
                message = Find(Of Label)(dlg, "lblMessage").Text
                abortVisible = Find(Of Button)(dlg, "btnAbort").Visible
                Find(Of Button)(dlg, "btnOK").PerformClick()
            End Sub)

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal("Locator", title)
        ' With an empty caption text the message is the outer exception's message alone, with no
        ' leading newline.
        Assert.Equal("The view folder is read-only.", message)
        Assert.False(abortVisible)
    End Sub

End Class
