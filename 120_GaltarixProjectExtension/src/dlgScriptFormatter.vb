' Shows a modal dialog where the user picks the kind of script event a script formatter raises
' (text, double or date), sees a sample event handler for that kind, and tries the formatter on
' sample input. DisplayFormatterDlg creates the form and calls ShowFormatterDlg. ShowFormatterDlg
' fills the drop-down, selects the stored type and shows the sample code before the dialog opens.
' Changing the drop-down regenerates the sample and, once initialisation is over, marks the dialog
' modified. Only OK after such a change writes the type back through Save. TestFormat applies the
' selected type for a moment, runs the formatter on the input box and then restores the stored
' type.
Imports System.Runtime.CompilerServices
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Imports Galtarix.Shared.WPF.Services
Imports Galtarix.Transformation.Shared
Imports Galtarix.Transformation.Help
Imports Galtarix.Transformation.Product.Interface


Public Class dlgScriptFormatter

    Dim m_oScriptFormatter As CscScriptFormatter ' script formatter

    ''' <summary>
    ''' Set while ShowFormatterDlg fills and selects the drop-down, so any ValueChanged event raised
    ''' during that setup is not counted as a user change.
    ''' </summary>
    Dim m_bInitializing As Boolean = False
    ''' <summary>
    ''' Becomes True on the first drop-down change after initialisation, and decides whether OK
    ''' saves and returns True.
    ''' </summary>
    Dim m_bModified As Boolean = False
    ''' <summary>
    ''' Used for both the F1 key and the Help button, so both open the same help context.
    ''' </summary>
    Dim HELP_CONTEXT_ID As Integer = 2004


    ''' <summary>
    ''' Creates a fresh form for each call and captions it with the formatter's type display name
    ''' and name. The form is disposed after its modal run. Returns True only if the user pressed OK
    ''' after changing the event type.
    ''' </summary>
    Public Shared Function DisplayFormatterDlg(oFormatter As ICscFieldFormatter, oProject As CscProject, oParent As IMetaWindow) As Boolean
        Dim frm As New dlgScriptFormatter
        frm.Text = ProjectExt.PropertyDlgCaption(oFormatter.TypeDisplayName, oFormatter.Name)
        Dim bOk As Boolean = frm.ShowFormatterDlg(oFormatter, oProject, oParent)
        frm.Dispose()
        Return bOk
    End Function

    Function ShowFormatterDlg(oFormatter As ICscFieldFormatter, oProject As CscProject, oParent As IMetaWindow) As Boolean


        m_bInitializing = True

        ' remember the object
        m_oScriptFormatter = oFormatter

        ' init script events drop down
        uceEventType.Items.Add(CscScriptFormatterEventType._ScriptFormatterEventText, dlgScriptFormatter_lng.TypeText)
        uceEventType.Items.Add(CscScriptFormatterEventType._ScriptFormatterEventDouble, dlgScriptFormatter_lng.TypeDouble)
        uceEventType.Items.Add(CscScriptFormatterEventType._ScriptFormatterEventDate, dlgScriptFormatter_lng.TypeDate)

        ' Indexes 0 to 2 follow the order of the three Items.Add calls above, so the two lists
        ' must stay in the same order.
        Select Case m_oScriptFormatter.ScriptEventType
            Case CscScriptFormatterEventType._ScriptFormatterEventText
                uceEventType.SelectedIndex = 0
            Case CscScriptFormatterEventType._ScriptFormatterEventDouble
                uceEventType.SelectedIndex = 1
            Case CscScriptFormatterEventType._ScriptFormatterEventDate
                uceEventType.SelectedIndex = 2
        End Select
        ' Must run after an item is selected, because UpdateScriptCode reads SelectedItem to
        ' choose which sample to build.
        UpdateScriptCode()

        m_bInitializing = False

        ' Makes the parent window the owner of the dialog before it is shown modally.
        oParent.SetOwnerForm(Me)

        ' display the dlg box
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' OK without any drop-down change returns False and leaves the formatter untouched.
            If m_bModified Then
                Save()
                Return True
            Else
                ' no values modified
                Return False
            End If
        Else
            ' canceled
            Return False
        End If

    End Function

    ''' <summary>
    ''' Only the event type is written back. TestFormat also calls this and puts the stored type
    ''' back after the test, so only OK keeps the selected type.
    ''' </summary>
    Sub Save()
        m_oScriptFormatter.ScriptEventType = CType(uceEventType.SelectedItem.DataValue, CscScriptFormatterEventType)
    End Sub

    Private Sub btnFormat_Click(sender As Object, e As EventArgs) Handles btnFormat.Click
        TestFormat()
    End Sub

    Private Sub TestFormat()

        Dim FieldValue As String = Nothing
        Dim FormattedValue As String = Nothing
        Dim ErrDescription As String = Nothing
        Dim bValid As Boolean
        ' Kept so the Finally block can put the stored type back whether the test succeeds or
        ' throws.
        Dim eOldEventType As CscScriptFormatterEventType = m_oScriptFormatter.ScriptEventType


        ' save current settings so the test uses the code created in the dlg box
        Save()

        FieldValue = txtInput.Text

        Try

            ' FormattedValue and ErrDescription are shown after this call, so the formatter's
            ' results reach the dialog through them. The return value says whether the input was
            ' accepted.
            bValid = m_oScriptFormatter.FormatFieldText(FieldValue, FormattedValue, ErrDescription)

        Catch ex As Exception
            ' On an exception the message is shown and the output box and error label keep their
            ' previous contents.
            MsgBox(ex.Message, MsgBoxStyle.Critical, modMain.MsgBoxTitle)
            Exit Sub
        Finally
            ' Runs on success, on failure and after the Exit Sub in the Catch block, so a test
            ' never changes the formatter's saved event type.
            m_oScriptFormatter.ScriptEventType = eOldEventType
        End Try

        txtOutput.Text = FormattedValue
        lblErrMessage.Text = ErrDescription

        ' An empty error string clears the error icon. For invalid input the icon is placed
        ' top-left of the label and carries the description as its tooltip.
        If bValid Then
            ErrorProvider1.SetError(lblErrMessage, "")
        Else
            ErrorProvider1.SetIconAlignment(Me.lblErrMessage, ErrorIconAlignment.TopLeft)
            ErrorProvider1.SetError(lblErrMessage, ErrDescription)
        End If
    End Sub

    Private Sub btnScript_Click(sender As Object, e As EventArgs) Handles btnScript.Click
        ' show the script window
        modInfo.pApplicationWindow.ShowScriptWindow("")
    End Sub

    Private Sub dlgScriptFormatter_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' check if the help key is pressed
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        ' catch return key to start test
        If e.KeyChar = ChrW(Keys.Return) Then
            ' Pressing Return in the input box runs the same test as the Format button, then puts
            ' focus back in the input box for the next try.
            TestFormat()
            txtInput.Focus()
        End If

    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        txtScriptCode.SelectAll()
    End Sub

    Private Sub btnCopyToClipboard_Click(sender As Object, e As EventArgs) Handles btnCopyToClipboard.Click
        ' Copies only the selected text, so Select All is needed first to copy the whole sample.
        ' Passing True keeps the data on the clipboard after the application exits.
        Clipboard.SetDataObject(txtScriptCode.SelectedText, True)
    End Sub

    Private Sub UpdateScriptCode()

        ' Dispatches on the selected item's DataValue rather than its index, so the sample always
        ' matches the type that Save would write.
        Select Case CType(uceEventType.SelectedItem.DataValue, CscScriptFormatterEventType)
            Case CscScriptFormatterEventType._ScriptFormatterEventText
                UpdateScriptCodeText()
            Case CscScriptFormatterEventType._ScriptFormatterEventDouble
                UpdateScriptCodeDouble()
            Case CscScriptFormatterEventType._ScriptFormatterEventDate
                UpdateScriptCodeDate()
        End Select

    End Sub

    Private Sub UpdateScriptCodeText()

        Dim strEvent As String

        ' Builds a sample handler named after the formatter. Empty input is rejected with an error
        ' text. Otherwise dashes, slashes and dots are removed in turn, so 12-34/5.6 becomes
        ' 123456.
        strEvent = "Private Sub " & m_oScriptFormatter.Name & "_FormatField(ByVal FieldText As String, FormattedText As String, ErrDescription As String, ValidFormat As Boolean)" & vbNewLine
        strEvent = strEvent & vbTab & "If Len(FieldText) = 0 Then" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "ValidFormat = False" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "ErrDescription = ""Field must not be empty""" & vbNewLine
        strEvent = strEvent & vbTab & "Else" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "' remove special characters ""-/."" from string" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "FormattedText = Replace(FieldText, ""-"", """")" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "FormattedText = Replace(FormattedText, ""/"", """")" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "FormattedText = Replace(FormattedText, ""."", """")" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "ValidFormat = True" & vbNewLine
        strEvent = strEvent & vbTab & "End If" & vbNewLine & vbNewLine
        strEvent = strEvent & "End Sub" & vbNewLine & vbNewLine
        txtScriptCode.Text = strEvent

    End Sub

    Private Sub UpdateScriptCodeDouble()

        Dim strEvent As String

        ' Builds the double sample. It converts the text with CDbl under On Error Resume Next and
        ' detects a failed conversion through Err.Number. A successful value is formatted with
        ' three decimals, so with a dot decimal separator 2.5 becomes 2.500.
        strEvent = "Private Sub " & m_oScriptFormatter.Name & "_FormatDoubleField(ByVal FieldText As String, FormattedText As String, ErrDescription As String, ValidFormat As Boolean, ByRef DoubleVal as double, ByRef DoubleFormatted as Boolean)" & vbNewLine
        strEvent = strEvent & vbTab & "If Len(FieldText) = 0 Then" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "ValidFormat = False" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "ErrDescription = ""Field must not be empty""" & vbNewLine
        strEvent = strEvent & vbTab & "Else" & vbNewLine & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "On Error Resume Next" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "DoubleVal = CDbl(FieldText)" & vbNewLine & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "If Err.Number = 0 Then" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "DoubleFormatted = True" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "FormattedText = Format(DoubleVal, ""0.000"")" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "ValidFormat = True" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "Else" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "ValidFormat = False" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "ErrDescription = ""Not a valid amount""" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "End If" & vbNewLine
        strEvent = strEvent & vbTab & "End If" & vbNewLine
        strEvent = strEvent & "End Sub" & vbNewLine & vbNewLine
        txtScriptCode.Text = strEvent

    End Sub

    Private Sub UpdateScriptCodeDate()

        Dim strEvent As String

        ' Builds the date sample. Like the double sample, it converts with CDate under On Error
        ' Resume Next and checks Err.Number. A valid date is formatted as dd.mmm yyyy, and a
        ' failed conversion reports Not a valid date.
        strEvent = "Private Sub " & m_oScriptFormatter.Name & "_FormatDateField(ByVal FieldText As String, FormattedText As String, ErrDescription As String, ValidFormat As Boolean, ByRef DateVal as Date, ByRef DateFormatted as Boolean)" & vbNewLine
        strEvent = strEvent & vbTab & "If Len(FieldText) = 0 Then" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "ValidFormat = False" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "ErrDescription = ""Field must not be empty""" & vbNewLine
        strEvent = strEvent & vbTab & "Else" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "On Error Resume Next" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "DateVal = CDate(FieldText)" & vbNewLine & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "If Err.Number = 0 Then" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "DateFormatted = True" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "FormattedText = Format(DateVal, ""dd.mmm yyyy"")" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "ValidFormat = True" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "Else" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "ValidFormat = False" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & vbTab & "ErrDescription = ""Not a valid date""" & vbNewLine
        strEvent = strEvent & vbTab & vbTab & "End If" & vbNewLine
        strEvent = strEvent & vbTab & "End If" & vbNewLine & vbNewLine
        strEvent = strEvent & "End Sub" & vbNewLine & vbNewLine


        txtScriptCode.Text = strEvent

    End Sub

    Private Sub uceEventType_ValueChanged(sender As Object, e As EventArgs) Handles uceEventType.ValueChanged
        ' Changes during initialisation only refresh the sample. Later changes also mark the
        ' dialog modified so that OK saves the new type.
        If m_bInitializing = False Then
            m_bModified = True
        End If

        UpdateScriptCode()
    End Sub

End Class
