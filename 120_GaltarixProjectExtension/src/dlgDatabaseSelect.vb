''' <summary>
''' Purpose to show a dialog to enter or select a database
''' </summary>
Public Class dlgDatabaseSelect

    Private Const HELP_CONTEXT_ID As Integer = 2030

    ''' <summary>Show a dialog to enter / select a database</summary>
    ''' <param name="windowOwner">The owner of the dialog</param>
    ''' <returns>True if OK button is clicked</returns>
    Public Overloads Function InputBox(ByVal windowOwner As IWin32Window) As Boolean
        textboxDatabaseName.Focus()
        Return (Me.ShowDialog(windowOwner) = Windows.Forms.DialogResult.OK)
    End Function

    Public Property DBName() As String
        Get
            ' Surrounding blanks are dropped, so a blank entry reads back as an empty string.
            Return textboxDatabaseName.Text.Trim
        End Get
        Set(ByVal value As String)
            textboxDatabaseName.Text = value
        End Set
    End Property

    Public ReadOnly Property DBType() As Galtarix.Cascade.Project.CscDatabaseType
        Get
            ' The result is the checked item's DataValue, not its position: the designer gives the
            ' items 4, 0, 2 and 1 in display order.
            Return CType(CInt(uosDbType.Value), Galtarix.Cascade.Project.CscDatabaseType)
        End Get
    End Property

    Private Shared Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' F1 reaches this handler while a child control has focus only because KeyPreview is set in
    ''' the designer.
    ''' </summary>
    Private Sub dlgDatabaseSelect_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub dlgDatabaseSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set language-specific text for radio buttons
        uosDbType.Items(0).DisplayText = dlgDatabaseSelect_lng.associativeSearch
        ' Labels are set by position, so the designer's item order must stay in step with these
        ' four texts.
        uosDbType.Items(1).DisplayText = dlgDatabaseSelect_lng.fuzzy
        uosDbType.Items(2).DisplayText = dlgDatabaseSelect_lng.remoteFuzzy
        uosDbType.Items(3).DisplayText = dlgDatabaseSelect_lng.sql
        ' Check the first radio button
        uosDbType.CheckedIndex = 0
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

End Class
