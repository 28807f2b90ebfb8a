' Edits a CscDateFormatter in a modal dialog: date layout and delimiter, whether an empty field is
' allowed, the accepted year range, the two-digit switch year, the month dictionary, and an
' ordered list of ambiguous date formats with the rule for choosing among them.
' DisplayFormatterDlg creates the form and calls ShowFormatterDlg, which loads the controls from
' the formatter while m_bInitializing mutes the change handlers, then shows the dialog and calls
' Save on OK only if m_bModified was set. Most settings reach the formatter only through Save, but
' the insert, remove and move buttons change the ambiguous format list on the formatter at once,
' and RefreshDateLists rebuilds both list boxes from it after each change. TestFormat applies the
' on-screen values for one sample conversion and then puts the previous values back.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared.WPF.Services

Public Class dlgDateFormatter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs an ambiguous date format with its localized text, so the list boxes can show the text
    ''' and the button handlers can read the enum value back from the selected item.
    ''' </summary>
    Private Class DateFormatItem
        Private m_DateFormat As CscAmbiguousDateFormats
        Private m_DisplayText As String

        Public Sub New(ByVal DateFormat As CscAmbiguousDateFormats, _
                       ByVal DisplayText As String)
            Me.m_DateFormat = DateFormat
            Me.m_DisplayText = DisplayText

        End Sub

        ''' <summary>
        ''' The list boxes show each item through ToString, so this returns the localized text
        ''' rather than the enum name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.m_DisplayText
        End Function

        Public Function DateFormat() As CscAmbiguousDateFormats
            Return Me.m_DateFormat
        End Function
    End Class


    ''' <summary>
    ''' Holds the formatter being edited. Save, TestFormat and the list buttons all write into this
    ''' same object.
    ''' </summary>
    Private m_oDateFormatter As CscDateFormatter
    Private m_oProject As CscProject
    ''' <summary>
    ''' Set while ShowFormatterDlg fills the controls, so the ValueChanged and CheckedChanged
    ''' handlers do not set m_bModified for values that were only loaded.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Set by any user change. It decides whether OK saves and returns True.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private HELP_CONTEXT_ID As Integer = 2001

    ''' <summary>
    ''' Returns True only when the user pressed OK and something had changed, in which case the
    ''' formatter has already been saved. The form is disposed before returning, so it is never
    ''' reused.
    ''' </summary>
    Public Shared Function DisplayFormatterDlg(ByVal oFormatter As ICscFieldFormatter, _
                                               ByVal oProject As CscProject, _
                                               ByVal oParent As IMetaWindow) As Boolean

        Dim oDlg As New dlgDateFormatter
        Dim bResult As Boolean

        ' Appends the formatter name in double quotes to the designer title, for example Title
        ' "BirthDate".
        oDlg.Text = oDlg.Text & " """ & oFormatter.Name & """"
        bResult = oDlg.ShowFormatterDlg(oFormatter, oProject, oParent)
        oDlg.Dispose()

        Return bResult
    End Function

    Public Function ShowFormatterDlg(ByVal oFormatter As ICscFieldFormatter, _
                                     ByVal oProject As CscProject, _
                                     ByVal oParent As IMetaWindow) As Boolean
        m_bInitializing = True
        ' The cast fails with an exception for any formatter that is not a CscDateFormatter.
        Me.m_oDateFormatter = DirectCast(oFormatter, CscDateFormatter)
        Me.m_oProject = oProject

        ' Runs first because it may clear MonthDictionaryName on the formatter when the stored
        ' name is not in the project.
        Me.FillDictionaryCombo()

        Me.uceDateFormat.Items.Add(CscDateFormatType.DDMMYYYY, dlgDateFormatter_lng.DDMMYYYY)
        Me.uceDateFormat.Items.Add(CscDateFormatType.MMDDYYYY, dlgDateFormatter_lng.MMDDYYYY)
        Me.uceDateFormat.Items.Add(CscDateFormatType.YYYYMMDD, dlgDateFormatter_lng.YYYYMMDD)

        ' Each index here must match the position at which the item was added above. Reordering
        ' the Add calls without changing these indexes would select the wrong layout.
        Select Case Me.m_oDateFormatter.DateFormatType
            Case CscDateFormatType.DDMMYYYY
                Me.uceDateFormat.SelectedIndex = 0
            Case CscDateFormatType.MMDDYYYY
                Me.uceDateFormat.SelectedIndex = 1
            Case CscDateFormatType.YYYYMMDD
                Me.uceDateFormat.SelectedIndex = 2
        End Select

        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.DASH, "-")
        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.NONE, dlgDateFormatter_lng.NoDelimiter)
        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.DOT, ".")
        Me.uceDateDelimiter.Items.Add(CscDateFormatDelimiter.SLASH, "/")

        ' Uses the same position mapping as the layout combo: DASH is 0, NONE is 1, DOT is 2 and
        ' SLASH is 3, which is the order of the Add calls.
        Select Case Me.m_oDateFormatter.DateFormatDelimiter
            Case CscDateFormatDelimiter.DASH
                Me.uceDateDelimiter.SelectedIndex = 0
            Case CscDateFormatDelimiter.NONE
                Me.uceDateDelimiter.SelectedIndex = 1
            Case CscDateFormatDelimiter.DOT
                Me.uceDateDelimiter.SelectedIndex = 2
            Case CscDateFormatDelimiter.SLASH
                Me.uceDateDelimiter.SelectedIndex = 3
        End Select

        ' Called directly because the ValueChanged handlers skip the sample update while
        ' initializing.
        UpdateDateSample()

        Me.uceAllowEmptyField.Checked = Me.m_oDateFormatter.AllowEmptyField

        'Fill in the default date selection order list
        Me.optAmbFormats.Items.Clear()
		Me.optAmbFormats.Items.Add(CscAmbiguousDateDetection.as_None, dlgDateFormatter_lng.First_in_list)
		Me.optAmbFormats.Items.Add(CscAmbiguousDateDetection.as_nearest, dlgDateFormatter_lng.Nearest_date)
		Me.optAmbFormats.Items.Add(CscAmbiguousDateDetection.as_nearest_past, dlgDateFormatter_lng.Nearest_date_in_past)
		Me.optAmbFormats.Items.Add(CscAmbiguousDateDetection.as_nearest_future, dlgDateFormatter_lng.Nearest_date_in_future)
        ' The enum value is used as the item position. This only works because the four items are
        ' added in the enum order, and Save relies on the same mapping in the other direction.
        Me.optAmbFormats.CheckedIndex = CInt(Me.m_oDateFormatter.AmbiguousDateDetection)


        'display the current value)
        Me.nudMinYear.Value = Me.m_oDateFormatter.MinAcceptableYear
        Me.nudMaxYear.Value = Me.m_oDateFormatter.MaxAcceptableYear
        Me.nudSwicthYear.Value = Me.m_oDateFormatter.TwoDigitSwitchYear
        ' Called here because nudSwicthYear_ValueChanged only refreshes the labels after
        ' initialization ends.
        UpdateLeapYearComment()

        ' Fills both ambiguous format lists and sets the initial button states.
        Me.RefreshDateLists()

        m_bInitializing = False
        ' Initialization ends before the form is shown, so from here on every handled control
        ' change counts as a modification.
        oParent.SetOwnerForm(Me)

        If (Me.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' Pressing OK without any change leaves the formatter untouched and reports False, the
            ' same as Cancel.
            If Me.m_bModified Then
                Save()
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Copies every control value into the formatter. It does not touch the ambiguous format list,
    ''' because the buttons already keep that list on the formatter. TestFormat calls it too, for a
    ''' temporary test.
    ''' </summary>
    Public Sub Save()
        Dim sDictName As String = ""

        ' Index 0 is the "no dictionary" entry added by FillDictionaryCombo, so choosing it stores
        ' an empty name rather than that entry's localized text.
        If Me.cmbDictionaries.SelectedIndex > 0 Then
            sDictName = Me.cmbDictionaries.Text
        End If
        Me.m_oDateFormatter.MonthDictionaryName = sDictName

        Me.m_oDateFormatter.DateFormatType = CInt(Me.uceDateFormat.SelectedItem.DataValue)
        Me.m_oDateFormatter.DateFormatDelimiter = CInt(Me.uceDateDelimiter.SelectedItem.DataValue)
        Me.m_oDateFormatter.AllowEmptyField = Me.uceAllowEmptyField.Checked
        Me.m_oDateFormatter.MinAcceptableYear = Me.nudMinYear.Value
        Me.m_oDateFormatter.MaxAcceptableYear = Me.nudMaxYear.Value
        Me.m_oDateFormatter.TwoDigitSwitchYear = Me.nudSwicthYear.Value
        ' The checked position becomes the enum value again. This depends on the items being added
        ' in enum order in ShowFormatterDlg.
        Me.m_oDateFormatter.AmbiguousDateDetection = Me.optAmbFormats.CheckedIndex

    End Sub

    Private Sub btnFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        TestFormat()
    End Sub

    ''' <summary>
    ''' Rebuilds both list boxes from the formatter. Selected holds the formatter's ambiguous
    ''' formats in their stored order, and Available holds every format in the enum range that the
    ''' formatter does not use yet. Selections are lost, so callers set them again afterwards.
    ''' </summary>
    Private Sub RefreshDateLists()
        Dim iLoop As Integer
        Dim sDateFormat As String
        Dim AmbDateFormat As CscAmbiguousDateFormats

        Me.lstAvailableFormats.Items.Clear()
        Me.lstSelectedFormats.Items.Clear()


        For iLoop = 0 To Me.m_oDateFormatter.AmbiguousDateFormatCount - 1
            AmbDateFormat = Me.m_oDateFormatter.AmbiguousDateFormat(iLoop)
            sDateFormat = Me.GetDateFormatAsString(AmbDateFormat)
            Me.lstSelectedFormats.Items.Add( _
                New DateFormatItem(AmbDateFormat, sDateFormat))
        Next

         ' Walks the enum as integers from as_YYYY_MM_DD through as_MMDDYY inclusive. This assumes
         ' those members form one unbroken numeric run, and a member outside that range is never
         ' offered as available.
         Dim enumValue As Integer = CInt(CscAmbiguousDateFormats.as_YYYY_MM_DD)
         Do
            Dim format As CscAmbiguousDateFormats = CscAmbiguousDateFormats.as_YYYY_MM_DD

            format = CType(enumValue, CscAmbiguousDateFormats)
            If Not Me.m_oDateFormatter.AmbiguousDateFormatUsed(format) Then
                sDateFormat = Me.GetDateFormatAsString(format)
                Me.lstAvailableFormats.Items.Add(New DateFormatItem(format, _
                                                                    sDateFormat))
            End If
            enumValue = enumValue + 1
        Loop While enumValue <= CInt(CscAmbiguousDateFormats.as_MMDDYY)

        ' The rebuild clears the selections, so the buttons are reset to match.
        Me.UpdateButtonStates()

    End Sub

    ''' <summary>
    ''' Insert needs a selected available item. Remove needs a selected item and at least two
    ''' selected formats, so the last format can never be removed. Up needs a selection below the
    ''' top, and Down needs a selection above the bottom.
    ''' </summary>
    Private Sub UpdateButtonStates()
        Dim bCanInsert As Boolean
        Dim bCanRemove As Boolean
        Dim bCanMoveUp As Boolean = False
        Dim bCanMoveDown As Boolean = False

        If ((Me.lstAvailableFormats.Items.Count > 0) AndAlso (Me.lstAvailableFormats.SelectedIndex >= 0)) Then
            bCanInsert = True
        Else
            bCanInsert = False
        End If


        ' Example: with one selected format and it selected, the count test fails and Remove stays
        ' disabled.
        If ((Me.lstSelectedFormats.Items.Count > 1) AndAlso (Me.lstSelectedFormats.SelectedIndex >= 0)) Then
            bCanRemove = True
        Else
            bCanRemove = False
        End If

        bCanMoveUp = False
        bCanMoveDown = False

        If (Me.lstSelectedFormats.Items.Count > 1) Then
            If (Me.lstSelectedFormats.SelectedIndex > 0) Then
                bCanMoveUp = True
            End If

            ' The SelectedIndex >= 0 check keeps Down disabled when nothing is selected, because
            ' -1 is also below the last index.
            If ((Me.lstSelectedFormats.SelectedIndex < (Me.lstSelectedFormats.Items.Count - 1)) And (Me.lstSelectedFormats.SelectedIndex >= 0)) Then
                bCanMoveDown = True
            End If

        End If

        Me.btnInsert.Enabled = bCanInsert
        Me.btnRemove.Enabled = bCanRemove
        Me.btnUp.Enabled = bCanMoveUp
        Me.btnDown.Enabled = bCanMoveDown
    End Sub

    ''' <summary>
    ''' Maps each ambiguous format to its localized label. A value with no case gets an empty string
    ''' and shows as a blank list entry.
    ''' </summary>
    Private Function GetDateFormatAsString(ByVal DateFormat As CscAmbiguousDateFormats) As String
        Dim sFormat As String

        Select Case DateFormat

            Case CscAmbiguousDateFormats.as_DD_MM_YY
                sFormat = dlgDateFormatter_lng.Format_DD_MM_YY

            Case CscAmbiguousDateFormats.as_DD_MM_YYYY
                sFormat = dlgDateFormatter_lng.Format_DD_MM_YYYY

            Case CscAmbiguousDateFormats.as_DDMMYY
                sFormat = dlgDateFormatter_lng.Format_DDMMYY

            Case CscAmbiguousDateFormats.as_DDMMYYYY
                sFormat = dlgDateFormatter_lng.Format_DDMMYYYY

            Case CscAmbiguousDateFormats.as_MM_DD_YY
                sFormat = dlgDateFormatter_lng.Format_MM_DD_YY

            Case CscAmbiguousDateFormats.as_MM_DD_YYYY
                sFormat = dlgDateFormatter_lng.Format_MM_DD_YYYY

            Case CscAmbiguousDateFormats.as_MMDDYY
                sFormat = dlgDateFormatter_lng.Format_MMDDYY

            Case CscAmbiguousDateFormats.as_MMDDYYYY
                sFormat = dlgDateFormatter_lng.Format_MMDDYYYY

            Case CscAmbiguousDateFormats.as_YY_DD_MM
                sFormat = dlgDateFormatter_lng.Format_YY_DD_MM

            Case CscAmbiguousDateFormats.as_YY_MM_DD
                sFormat = dlgDateFormatter_lng.Format_YY_MM_DD

            Case CscAmbiguousDateFormats.as_YYDDMM
                sFormat = dlgDateFormatter_lng.Format_YYDDMM

            Case CscAmbiguousDateFormats.as_YYMMDD
                sFormat = dlgDateFormatter_lng.Format_YYMMDD

            Case CscAmbiguousDateFormats.as_YYYY_DD_MM
                sFormat = dlgDateFormatter_lng.Format_YYYY_DD_MM

            Case CscAmbiguousDateFormats.as_YYYY_MM_DD
                sFormat = dlgDateFormatter_lng.Format_YYYY_MM_DD

            Case CscAmbiguousDateFormats.as_YYYYDDMM
                sFormat = dlgDateFormatter_lng.Format_YYYYDDMM

            Case CscAmbiguousDateFormats.as_YYYYMMDD
                sFormat = dlgDateFormatter_lng.Format_YYYYMMDD

            Case Else
                sFormat = ""

        End Select

        Return sFormat

    End Function

    ''' <summary>
    ''' Runs the sample input through the formatter with the unsaved on-screen settings. Every
    ''' setting that Save writes is captured first and restored afterwards, so the formatter is left
    ''' as it was unless the user later presses OK.
    ''' </summary>
    Private Sub TestFormat()
        Dim sInput As String
        Dim sOutput As String = ""
        Dim sError As String = ""

        Dim sOldDictName As String = Me.m_oDateFormatter.MonthDictionaryName
        Dim OldFormatType As CscDateFormatType = Me.m_oDateFormatter.DateFormatType
        Dim OldDelimiter As CscDateFormatDelimiter = Me.m_oDateFormatter.DateFormatDelimiter
        Dim bOldAllowEmpty As Boolean = Me.m_oDateFormatter.AllowEmptyField
        Dim iOldMinYear As Integer = Me.m_oDateFormatter.MinAcceptableYear
        Dim iOldMaxYear As Integer = Me.m_oDateFormatter.MaxAcceptableYear
        Dim iOldSwitchYear As Integer = Me.m_oDateFormatter.TwoDigitSwitchYear
        Dim OldDetection As CscAmbiguousDateDetection = Me.m_oDateFormatter.AmbiguousDateDetection

        ' Save writes every control value into the formatter so FormatFieldText tests what is on
        ' screen. The earlier values are put back after the test, so nothing is kept before OK.
        Me.Save()
        sInput = Me.txtInput.Text
        ' FormatFieldText fills sOutput and sError through its ByRef parameters and returns
        ' whether the input was accepted.
        Dim bRet As Boolean = Me.m_oDateFormatter.FormatFieldText(sInput, sOutput, sError)
        ' The restore must follow the call directly, before anything else reads the formatter.
        ' Otherwise a test run, followed by Cancel, would leave the tested values on the
        ' formatter.
        Me.m_oDateFormatter.MonthDictionaryName = sOldDictName
        Me.m_oDateFormatter.DateFormatType = OldFormatType
        Me.m_oDateFormatter.DateFormatDelimiter = OldDelimiter
        Me.m_oDateFormatter.AllowEmptyField = bOldAllowEmpty
        Me.m_oDateFormatter.MinAcceptableYear = iOldMinYear
        Me.m_oDateFormatter.MaxAcceptableYear = iOldMaxYear
        Me.m_oDateFormatter.TwoDigitSwitchYear = iOldSwitchYear
        Me.m_oDateFormatter.AmbiguousDateDetection = OldDetection
        Me.txtOutput.Text = sOutput
        Me.lblErrMessage.Text = sError
        If bRet Then
            ' An empty message clears the error icon left by an earlier failed test.
            Me.ErrorProvider1.SetError(Me.lblErrMessage, "")
        Else
            Me.ErrorProvider1.SetIconAlignment(Me.lblErrMessage, ErrorIconAlignment.TopLeft)
            Me.ErrorProvider1.SetError(Me.lblErrMessage, sError)
        End If
    End Sub

    ''' <summary>
    ''' Lists the "no dictionary" entry first and then every project dictionary by name, and selects
    ''' the formatter's current dictionary. If the stored name is not found, the selection falls
    ''' back to the first entry and the formatter's name is cleared at once, before OK or Cancel.
    ''' </summary>
    Private Sub FillDictionaryCombo()
        Dim iIndex As Integer
        Dim iDictPos As Integer
        Dim sName As String
        Dim sDate_DictName As String

        sDate_DictName = Me.m_oDateFormatter.MonthDictionaryName

        ' refill the combo box
        With Me.cmbDictionaries.Items

            'clear the options
            .Clear()
            .Add(dlgDateFormatter_lng.NoDictionary)

            ' fill the combo box with the names of all available dictionaries
            For iIndex = 0 To Me.m_oProject.Dictionaries.Count - 1
                sName = Me.m_oProject.Dictionaries.Item(iIndex).Name
                .Add(sName)
            Next

        End With

        ' check for proper settings or default to no dictionary
        iDictPos = Me.cmbDictionaries.FindStringExact(sDate_DictName)
        ' FindStringExact returns -1 when the name is absent, and the test also excludes position
        ' 0, the "no dictionary" entry.
        If (iDictPos > 0) Then
            ' fill the combo box with the name of the dictionary
            ' last used for numeric range checking
            Me.cmbDictionaries.SelectedIndex = iDictPos
        Else
            Me.cmbDictionaries.SelectedIndex = 0
            ' Clears the stored name only when one was set, so an already empty name is not
            ' written again.
            If (Len(sDate_DictName) > 0) Then
                Me.m_oDateFormatter.MonthDictionaryName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a preview of 31 December 2005 in the selected layout and delimiter. Example: DDMMYYYY
    ''' with DOT gives 31.12.2005, and YYYYMMDD with NONE gives 20051231.
    ''' </summary>
    Private Sub UpdateDateSample()
        Dim DateFormatType As CscDateFormatType
        Dim DelimiterType As CscDateFormatDelimiter
        Dim sDelimiter As String
        Dim sSample As String

        ' SelectedItem has to be set on both combos before this runs, which ShowFormatterDlg does
        ' before its first call.
        DateFormatType = CInt(Me.uceDateFormat.SelectedItem.DataValue)
        DelimiterType = CInt(Me.uceDateDelimiter.SelectedItem.DataValue)


        'Get the delimiter
        Select Case DelimiterType
            Case CscDateFormatDelimiter.DASH
                sDelimiter = "-"
            Case CscDateFormatDelimiter.NONE
                sDelimiter = ""
            Case CscDateFormatDelimiter.DOT
                sDelimiter = "."
            Case CscDateFormatDelimiter.SLASH
                sDelimiter = "/"
            Case Else
                sDelimiter = ""
        End Select

        'Make up the sample date
        Select Case DateFormatType
            Case CscDateFormatType.DDMMYYYY
                sSample = "31" + sDelimiter + "12" + sDelimiter + "2005"

            Case CscDateFormatType.MMDDYYYY
                sSample = "12" + sDelimiter + "31" + sDelimiter + "2005"

            Case CscDateFormatType.YYYYMMDD
                sSample = "2005" + sDelimiter + "12" + sDelimiter + "31"

            Case Else
                sSample = ""
        End Select

        'Display the sample date

        Me.lblSample.Text = sSample

    End Sub

    ''' <summary>
    ''' Sets the sample and the modified flag only for user changes. During loading, the sample is
    ''' drawn once explicitly instead.
    ''' </summary>
    Private Sub uceDateFormat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceDateFormat.ValueChanged
        If (m_bInitializing = False) Then
            UpdateDateSample()
            m_bModified = True
        End If
    End Sub

    Private Sub uceDateDelimiter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceDateDelimiter.ValueChanged
        If (m_bInitializing = False) Then
            UpdateDateSample()
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' The name itself is read from the combo only in Save, so this handler just records that
    ''' something changed.
    ''' </summary>
    Private Sub cmbDictionaries_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDictionaries.ValueChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    Private Sub uceDefaultFormat_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' F1 reaches this handler only if the form receives key events before its child controls.
    ''' </summary>
    Private Sub dlgDateFormatter_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub


    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub
    Private Sub InternalShowHelp()
        ' HELP_CONTEXT_ID selects the help topic for this dialog.
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        ' Enter in the input box runs the same test as the Format button, then returns focus so
        ' the user can type the next sample.
        If e.KeyChar = ChrW(Keys.Return) Then
            TestFormat()
            txtInput.Focus()
        End If
    End Sub

    Private Sub uceAllowEmptyField_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uceAllowEmptyField.CheckedChanged
        If (Me.m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' A left double-click goes through the same path as the Insert button, including its check
    ''' that something is selected.
    ''' </summary>
    Private Sub lstAvailableFormats_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstAvailableFormats.MouseDoubleClick
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            'Double Clicking adds the available item to the selection
            Me.btnInsert_Click(Nothing, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Insert depends on whether an available item is selected, so the buttons are recalculated on
    ''' each selection change.
    ''' </summary>
    Private Sub lstAvailableFormats_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvailableFormats.SelectedIndexChanged
        Me.UpdateButtonStates()
    End Sub

    Private Sub lstSelectedFormats_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSelectedFormats.MouseDoubleClick
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            ' Checks the button state first, so a double-click cannot remove the last remaining
            ' format.
            If (Me.btnRemove.Enabled) Then
                'Double Clicking removes the selected item
                Me.btnRemove_Click(Nothing, New System.EventArgs)
            End If
        End If
    End Sub

    Private Sub lstSelectedFormats_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectedFormats.SelectedIndexChanged
        Me.UpdateButtonStates()
    End Sub


    ''' <summary>
    ''' Adds the selected available format to the formatter's list and rebuilds both lists. It then
    ''' selects the item now at the same position, clamped to the last one. Example: with three
    ''' available items and the third inserted, two remain and the selection moves to the second.
    ''' </summary>
    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        Dim DateFormat As CscAmbiguousDateFormats
        Dim iIndex As Integer

        If (Me.lstAvailableFormats.SelectedIndex >= 0) Then
            DateFormat = DirectCast(Me.lstAvailableFormats.SelectedItem, DateFormatItem).DateFormat
            ' The formatter is changed at once, not in Save, so the change stays on the formatter
            ' even if the dialog is cancelled.
            Me.m_oDateFormatter.AddAmbiguousDateFormat(DateFormat)
            iIndex = Me.lstAvailableFormats.SelectedIndex
            Me.RefreshDateLists()

            If (Me.lstAvailableFormats.Items.Count > 0) Then
                If (iIndex >= Me.lstAvailableFormats.Items.Count) Then
                    iIndex = Me.lstAvailableFormats.Items.Count - 1
                End If

                Me.lstAvailableFormats.SelectedIndex = iIndex
            End If

            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected format from the formatter by its position and keeps a nearby item
    ''' selected. Example: removing the last of four leaves three, and the selection moves to the
    ''' new last item.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim iIndex As Integer

        If (Me.lstSelectedFormats.SelectedIndex >= 0) Then
            ' The position in the list box is passed as the position in the formatter's list. This
            ' holds because RefreshDateLists fills the box in the formatter's order.
            Me.m_oDateFormatter.RemoveAmbiguousDateFormat(Me.lstSelectedFormats.SelectedIndex)
            iIndex = Me.lstSelectedFormats.SelectedIndex
            Me.RefreshDateLists()

            If (Me.lstSelectedFormats.Items.Count > 0) Then
                If (iIndex >= Me.lstSelectedFormats.Items.Count) Then
                    iIndex = Me.lstSelectedFormats.Items.Count - 1
                End If
                Me.lstSelectedFormats.SelectedIndex = iIndex
            End If

            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected format with the one above it on the formatter, then rebuilds the lists
    ''' and selects the item at its new position, one higher.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim iIndex As Integer

        If (Me.lstSelectedFormats.SelectedIndex >= 1) Then
            iIndex = Me.lstSelectedFormats.SelectedIndex
            Me.m_oDateFormatter.MoveAmbiguousDateFormat(iIndex, iIndex - 1)
            ' The rebuild clears the selection, so it is set again on the next line.
            Me.RefreshDateLists()
            iIndex = iIndex - 1
            Me.lstSelectedFormats.SelectedIndex = iIndex
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected format one place down on the formatter and keeps it selected after the
    ''' rebuild. Example: the item at position 1 of 3 moves to position 2.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim iIndex As Integer
        Dim iNewIndex As Integer

        If (Me.lstSelectedFormats.SelectedIndex < (Me.lstSelectedFormats.Items.Count - 1)) Then
            iIndex = Me.lstSelectedFormats.SelectedIndex
            iNewIndex = iIndex + 1
            Me.m_oDateFormatter.MoveAmbiguousDateFormat(iIndex, iNewIndex)
            Me.RefreshDateLists()
            Me.lstSelectedFormats.SelectedIndex = iNewIndex
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Only the flag is set here. The checked position is turned into the detection mode in Save.
    ''' </summary>
    Private Sub optAmbFormats_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optAmbFormats.ValueChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    Private Sub nudMinYear_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMinYear.ValueChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    Private Sub nudMaxYear_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMaxYear.ValueChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Only this year handler refreshes a label, because the switch year is the only value the
    ''' labels show.
    ''' </summary>
    Private Sub nudSwicthYear_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudSwicthYear.ValueChanged
        If (m_bInitializing = False) Then
            m_bModified = True
            UpdateLeapYearComment()
        End If
    End Sub

    ''' <summary>
    ''' Shows how a two-digit year is expanded for the current switch year. Example: with 30, years
    ''' 0-30 become 20XX and years 31-99 become 19XX. With 99, every two-digit year becomes 20XX, so
    ''' the second label is cleared.
    ''' </summary>
    Private Sub UpdateLeapYearComment()
        lblLeapYear1.Text = String.Format(" 0-{0} -> 20XX", nudSwicthYear.Value)
        If nudSwicthYear.Value < 99 Then
            lblLeapYear2.Text = String.Format("{0}-99 -> 19XX", nudSwicthYear.Value + 1)
        Else
            lblLeapYear2.Text = ""
        End If
    End Sub

    Private Sub gbDateFormatting_Click(sender As System.Object, e As System.EventArgs) Handles gbDateFormatting.Click

    End Sub
End Class
