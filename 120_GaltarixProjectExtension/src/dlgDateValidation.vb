' A modal dialog edits a date validation method: whether past and future dates are checked, the
' maximum day count in each direction, a reference date that is either today or a fixed date, an
' optional project date formatter, and whether an empty field passes. DisplayValidationDlg creates
' the form, captions it, runs ShowValidationDlg and disposes it. ShowValidationDlg loads the
' stored settings into the controls while m_bInitializing is set, so the change handlers raised by
' that loading do not count as edits. After loading, any control change sets m_bModified, and Save
' writes the controls back only when the dialog closes with OK after such a change. The test
' button runs the validation against the current control values and then puts the stored values
' back.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System
Imports System.Windows.Forms
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared.WPF.Services
Imports Galtarix.TransConf.Repository.Interface

Public Class dlgDateValidation
    ''' <summary>
    ''' The object being edited in place; Save and the test button both write to it.
    ''' </summary>
    Private m_oDateValidation As CscDateValidation
    Private m_oProject As CscProject

    ''' <summary>
    ''' True only while ShowValidationDlg fills the controls, so the value changes it causes leave
    ''' m_bModified unset.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Set by every change handler once loading is done; decides whether OK saves anything.
    ''' </summary>
    Private m_bModified As Boolean = False

    Private HELP_CONTEXT_ID As Integer = 2022

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns True only when the user pressed OK after changing at least one control.
    ''' </summary>
    Public Shared Function DisplayValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As IMetaWindow) As Boolean
        Dim oDlg As dlgDateValidation = New dlgDateValidation()
        oDlg.Text = ProjectExt.PropertyDlgCaption(oValidation.TypeDisplayName, oValidation.Name)

        Dim bHasChanged As Boolean = oDlg.ShowValidationDlg(oValidation, oProject, oParent)
        oDlg.Dispose()

        Return bHasChanged
    End Function

    Public Function ShowValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As IMetaWindow) As Boolean
        Dim iReturn As Boolean
        Dim dtmRefDate As Date

        m_bInitializing = True
        m_oDateValidation = oValidation
        m_oProject = oProject

        ' Must come after m_oDateValidation is assigned, because it reads and may reset the stored
        ' formatter name.
        FillDateFormatterCombo(oProject)

        ' Item 0 is today and item 1 is the fixed date; the CheckedIndex choice below and the date
        ' picker handler rely on this order.
        optRefDateType.Items.Clear()
        optRefDateType.Items.Add(CscReferenceDateType.cscDateToday, dlgDateValidation_lng.DateToday)
        optRefDateType.Items.Add(CscReferenceDateType.cscDateFix, dlgDateValidation_lng.DateFix)

        ' Any reference type other than today shows as the fixed-date option.
        If m_oDateValidation.ReferenceDateType = CscReferenceDateType.cscDateToday Then
            optRefDateType.CheckedIndex = 0
        Else
            optRefDateType.CheckedIndex = 1
        End If

        uceCheckDateBefore.Checked = m_oDateValidation.CheckPast
        uceCheckDateAfter.Checked = m_oDateValidation.CheckFuture

        uneDaysBefore.Value = m_oDateValidation.MaxDaysPast
        uneDaysAfter.Value = m_oDateValidation.MaxDaysFuture

        ' Enabled is set here too, because CheckedChanged is not raised when Checked keeps its
        ' current value.
        uneDaysBefore.Enabled = uceCheckDateBefore.Checked
        uneDaysAfter.Enabled = uceCheckDateAfter.Checked

        ' dtmRefDate starts at the default date 1 January 0001, so the stored parts are added as
        ' offsets. For day 15, month 3, year 2024, adding 2023 years, then 2 months, then 14 days
        ' gives 15 March 2024.
        dtmRefDate = dtmRefDate.AddYears(m_oDateValidation.RefDateYear - 1)
        dtmRefDate = dtmRefDate.AddMonths(m_oDateValidation.RefDateMonth - 1)
        dtmRefDate = dtmRefDate.AddDays(m_oDateValidation.RefDateDay - 1)

        udteRefDate.Value = dtmRefDate

        uceAllowEmptyField.Checked = m_oDateValidation.AllowEmptyField

        ' Cleared before the dialog opens so that the user's edits mark it modified.
        m_bInitializing = False

        oParent.SetOwnerForm(Me)

        ' Cancel, and OK with no change, both return False without writing to the validation
        ' object.
        If ShowDialog() = Windows.Forms.DialogResult.OK Then
            If m_bModified Then
                Save()
                iReturn = True
            Else
                iReturn = False
            End If
        Else
            iReturn = False
        End If
        Return iReturn

    End Function

    ''' <summary>
    ''' Writes every setting from the controls, changed or not; the test button also calls it to
    ''' apply the control values for a trial run.
    ''' </summary>
    Public Sub Save()
        m_oDateValidation.CheckPast = uceCheckDateBefore.Checked
        m_oDateValidation.CheckFuture = uceCheckDateAfter.Checked

        m_oDateValidation.MaxDaysPast = uneDaysBefore.Value
        m_oDateValidation.MaxDaysFuture = uneDaysAfter.Value

        Dim dtmRefDate As Date = udteRefDate.Value
        ' Only day, month and year are stored, so any time part of the picker value is dropped.
        m_oDateValidation.SetReferenceDate(dtmRefDate.Day, dtmRefDate.Month, dtmRefDate.Year)

        Dim strDateFormât As String = ""

        ' Index 0 is the no-formatter entry, which is stored as an empty name.
        If cmbDateFormatters.SelectedIndex > 0 Then
            strDateFormât = cmbDateFormatters.Text
        End If

        m_oDateValidation.DateFormatterName = strDateFormât

        ' DataValue is the enum value that was paired with the item when the list was filled.
        m_oDateValidation.ReferenceDateType = optRefDateType.CheckedItem.DataValue

        m_oDateValidation.AllowEmptyField = uceAllowEmptyField.Checked
    End Sub

    ''' <summary>
    ''' Lists the no-formatter entry at index 0, followed by the name of each project field
    ''' formatter in project order, then selects the stored formatter.
    ''' </summary>
    Private Sub FillDateFormatterCombo(ByVal oProject As CscProject)
        Dim strFormatter As String = m_oDateValidation.DateFormatterName
        Dim iIdx As Integer
        Dim strName As String
        Dim iIdxFind As Integer

        cmbDateFormatters.Items.Clear()
        cmbDateFormatters.Items.Add(dlgDateValidation_lng.NoDateFormatter)

        For iIdx = 0 To oProject.FieldFormatters.Count - 1
            strName = oProject.FieldFormatters(iIdx).Name
            cmbDateFormatters.Items.Add(strName)

        Next

        iIdxFind = cmbDateFormatters.FindStringExact(strFormatter)

        ' A result above 0 means a project formatter matched; not found, or a match on the
        ' no-formatter entry at 0, selects index 0.
        If iIdxFind > 0 Then
            cmbDateFormatters.SelectedIndex = iIdxFind
        Else
            cmbDateFormatters.SelectedIndex = 0
            ' For a stored name that no project formatter has, the list shows index 0 and the name
            ' is cleared on the object during loading, before OK or Cancel.
            If Len(strFormatter) > 0 Then
                'There is a formatter assigned but does not exist anymore, so we may reset it.
                m_oDateValidation.DateFormatterName = ""
            End If
        End If
    End Sub

    Private Sub btnValidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnValidate.Click
        Dim strMessage As String = ""
        ' A standalone field that carries only the typed sample text into the validation.
        Dim oField As CscXDocField = New CscXDocField

        oField.Text = txtInput.Text
        ' Snapshot of each property that Save writes, restored in the Finally block.
        Dim bCheckPast As Boolean = m_oDateValidation.CheckPast
        Dim oCheckFuture As Object = m_oDateValidation.CheckFuture
        Dim iMaxDaysPast As Integer = m_oDateValidation.MaxDaysPast
        Dim oMaxDaysFuture As Object = m_oDateValidation.MaxDaysFuture
        Dim iRefDay As Integer = m_oDateValidation.RefDateDay
        Dim iRefMonth As Integer = m_oDateValidation.RefDateMonth
        Dim iRefYear As Integer = m_oDateValidation.RefDateYear
        Dim sFormatterName As String = m_oDateValidation.DateFormatterName
        Dim eRefDateType As CscReferenceDateType = m_oDateValidation.ReferenceDateType
        Dim oAllowEmptyField As Object = m_oDateValidation.AllowEmptyField

        Try
            ' The current control values are copied into the validation object so the test uses
            ' them. The stored values are put back after the test, so only OK keeps them.
            Save()
            Dim bValid As Boolean
            bValid = m_oDateValidation.ValidateSingleField(oField, strMessage)

            ' Two error providers share the label: one shows the valid icon and the other the
            ' invalid icon, and clearing one with an empty string leaves only the matching icon
            ' visible.
            Me.errValid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            Me.errInvalid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)

            If bValid Then
                lblErrMessage.Text = dlgDateValidation_lng.FieldValid
                Me.errValid.SetError(lblErrMessage, dlgDateValidation_lng.FieldValid)
                Me.errInvalid.SetError(lblErrMessage, "")
            Else
                lblErrMessage.Text = strMessage
                Me.errValid.SetError(lblErrMessage, "")
                Me.errInvalid.SetError(lblErrMessage, strMessage)
            End If

        Catch exc As Exception
            ' Errors from Save or the validation go to a message box; the Finally block still
            ' restores the snapshot.
            MsgBox(exc.Message, , MsgBoxTitle)
        Finally
            m_oDateValidation.CheckPast = bCheckPast
            m_oDateValidation.CheckFuture = oCheckFuture
            m_oDateValidation.MaxDaysPast = iMaxDaysPast
            m_oDateValidation.MaxDaysFuture = oMaxDaysFuture
            m_oDateValidation.SetReferenceDate(iRefDay, iRefMonth, iRefYear)
            m_oDateValidation.DateFormatterName = sFormatterName
            m_oDateValidation.ReferenceDateType = eRefDateType
            m_oDateValidation.AllowEmptyField = oAllowEmptyField
        End Try

    End Sub

    ''' <summary>
    ''' Editing the day count is possible only while the past check is ticked.
    ''' </summary>
    Private Sub uceCheckDateBefore_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uceCheckDateBefore.CheckedChanged
        If uceCheckDateBefore.Checked Then
            uneDaysBefore.Enabled = True
        Else
            uneDaysBefore.Enabled = False
        End If

        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Editing the day count is possible only while the future check is ticked.
    ''' </summary>
    Private Sub uceCheckDateAfter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uceCheckDateAfter.CheckedChanged
        If uceCheckDateAfter.Checked Then
            uneDaysAfter.Enabled = True
        Else
            uneDaysAfter.Enabled = False
        End If

        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub uneDaysBefore_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uneDaysBefore.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub uneDaysAfter_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uneDaysAfter.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub optRefDateType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optRefDateType.ValueChanged
        ' The date picker can be edited only when the fixed-date option is checked.
        If optRefDateType.CheckedIndex = 0 Then
            udteRefDate.Enabled = False
        Else
            udteRefDate.Enabled = True
        End If

        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub udteRefDate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles udteRefDate.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    ' Check whether the currently entered Date Formatter exists (other messages will be shown in the project explorer's property grid).
    Private Sub cmbDateFormatters_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDateFormatters.ValueChanged
        Dim oFormatter As CscDateFormatter

        ' Cleared first so that choosing a valid entry removes an earlier error icon.
        errInvalid.SetError(cmbDateFormatters, "")

        If (cmbDateFormatters.SelectedIndex > 0) Then
            Try
                ' The lookup result is not used; an exception from the lookup by name is what
                ' marks the choice invalid.
                oFormatter = m_oProject.FieldFormatters.Item(cmbDateFormatters.Text)
            Catch exc As Exception
                errInvalid.SetError(cmbDateFormatters, dlgDateValidation_lng.NoValidDateFormatter)
            End Try
        End If

        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub uceAllowEmptyField_CheckedChanged(sender As Object, e As EventArgs) Handles uceAllowEmptyField.CheckedChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' F1 and the Help button both open the same help topic.
    ''' </summary>
    Private Sub dlgDateValidation_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Opens help with the context id held in HELP_CONTEXT_ID.
        ShowHelp(HELP_CONTEXT_ID)

    End Sub

End Class
