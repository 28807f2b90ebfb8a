' Shows a modal dialog where the user names a new validation method and picks one of six
' validation types, then hands back a fresh instance of the chosen type. The shared
' DisplayNewValidationDlg creates the dialog, runs ShowNewValidationDlg and disposes it.
' ShowNewValidationDlg fills the type list and preselects the caller's type. It returns the chosen
' name and type through its ByRef arguments. Help opens from F1 or the help button, and the name
' box rejects spaces and underscores.
Imports Galtarix.Cascade.Project
Imports System.Windows.Forms

Public Class dlgNewValidationMethod

    ''' <summary>
    ''' Context id passed to ShowHelp by both help paths.
    ''' </summary>
    Private HELP_CONTEXT_ID As Integer = 2028

    ''' <summary>
    ''' Wraps one show of the dialog so the caller never holds the form. It returns Nothing when the
    ''' user cancels.
    ''' </summary>
    Shared Function DisplayNewValidationDlg _
    (ByVal MyParent As IWin32Window, _
     ByRef NewName As String, _
     ByRef NewType As String) _
     As ICscValidationMethod

        Dim dlg As dlgNewValidationMethod = New dlgNewValidationMethod

        DisplayNewValidationDlg = _
        dlg.ShowNewValidationDlg(MyParent, NewName, NewType)

        ' The result is read before disposal, so the returned validation object does not depend on
        ' the form.
        dlg.Dispose()

    End Function

    ''' <summary>
    ''' On OK, NewName and NewType are overwritten with the user's entries. On cancel both stay as
    ''' passed and the result is Nothing.
    ''' </summary>
    Public Function ShowNewValidationDlg _
    (ByVal MyParent As IWin32Window, _
     ByRef NewName As String, _
     ByRef NewType As String) As ICscValidationMethod

        Dim TypeItem As Infragistics.Win.ValueListItem, NewValid As ICscValidationMethod = Nothing

        txtName.Text = NewName
        ' Clearing first lets the same dialog be shown again without duplicate type entries.
        optSetType.Items.Clear()

        'Add the standard validation
        Dim StandardValid As CscStandardValidation = _
            New CscStandardValidation
        ' Each entry stores the TypeName as its data value and shows the TypeDisplayName. The
        ' Select Case below matches on that stored TypeName.
        TypeItem = optSetType.Items.Add(StandardValid.TypeName, _
                                        StandardValid.TypeDisplayName)

        ' An empty NewType also preselects the standard type, so a caller with no preference gets
        ' it as the default.
        If (StandardValid.TypeName = NewType) Or (Len(NewType) = 0) Then
            optSetType.CheckedItem = TypeItem
        End If

        'Add the date validation
        Dim DateValid As CscDateValidation = _
            New CscDateValidation
        TypeItem = optSetType.Items.Add(DateValid.TypeName, _
                                        DateValid.TypeDisplayName)

        If DateValid.TypeName = NewType Then
            optSetType.CheckedItem = TypeItem
        End If

        'Add the Regular Expression validation
        Dim RegExpValid As CscRegExpValidation = _
            New CscRegExpValidation
        TypeItem = optSetType.Items.Add(RegExpValid.TypeName, _
                                        RegExpValid.TypeDisplayName)

        If RegExpValid.TypeName = NewType Then
            optSetType.CheckedItem = TypeItem
        End If

        'Add the Single Field Script Validation option
        Dim SingleFieldValid As CscSingleFieldScriptValidation = _
            New CscSingleFieldScriptValidation
        TypeItem = optSetType.Items.Add(SingleFieldValid.TypeName, _
                                        SingleFieldValid.TypeDisplayName)

        If SingleFieldValid.TypeName = NewType Then
            optSetType.CheckedItem = TypeItem
        End If

        'Add the Multi Field Script Validation option
        Dim MultiFieldValid As CscMultiFieldScriptValidation = _
            New CscMultiFieldScriptValidation
        TypeItem = optSetType.Items.Add(MultiFieldValid.TypeName, _
                                        MultiFieldValid.TypeDisplayName)

        If MultiFieldValid.TypeName = NewType Then
            optSetType.CheckedItem = TypeItem
        End If

        'Add the Invoice Validation
        Dim InvoiceValid As CscInvoiceValidation = _
            New CscInvoiceValidation
        TypeItem = optSetType.Items.Add(InvoiceValid.TypeName, _
                                        InvoiceValid.TypeDisplayName)

        If InvoiceValid.TypeName = NewType Then
            optSetType.CheckedItem = TypeItem
        End If

        ' One instance of every type is built up front, but only the one the user picks is
        ' returned.
        If Me.ShowDialog(MyParent) = DialogResult.OK Then
            'Return the new Validation name and type
            NewName = txtName.Text
            ' The checked item's data value is the TypeName stored when the list was filled.
            NewType = optSetType.CheckedItem.DataValue

            'Return new Validation based on type selected
            Select Case NewType
                Case StandardValid.TypeName
                    ShowNewValidationDlg = StandardValid
                Case DateValid.TypeName
                    ShowNewValidationDlg = DateValid
                Case RegExpValid.TypeName
                    ShowNewValidationDlg = RegExpValid
                Case SingleFieldValid.TypeName
                    ShowNewValidationDlg = SingleFieldValid
                Case MultiFieldValid.TypeName
                    ShowNewValidationDlg = MultiFieldValid
                Case InvoiceValid.TypeName
                    ShowNewValidationDlg = InvoiceValid
            End Select
        End If

    End Function

    Private Sub dlgNewValidationMethod_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown
        ' Shares InternalShowHelp with the help button, so F1 and the button open the same topic.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, _
                  ByVal e As System.EventArgs) _
    Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub optSetType_DoubleClick(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
    Handles optSetType.DoubleClick
        ' Double-clicking a type works like pressing the dialog's accept button, which chooses the
        ' type and closes the dialog in one step.
        AcceptButton.PerformClick()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub
    Private Sub txtName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        'New fields and Validation methods should not contain spaces or underscore characters them they will break the runtime support
        If e.KeyChar = " "c Or e.KeyChar = "_"c Then
            ' Marking the key as handled discards the space or underscore before it reaches the
            ' text box.
            e.Handled = True
        End If
    End Sub
End Class
