' Runs a modal dialog that edits display, default-value, validation, formatting, grouping and
' verification settings for one or more folder field definitions at once. Start stores the fields,
' folder and project, fills the controls through InitControlsFromFieldDef and shows the form.
' Change handlers then set one flag per property. When the user presses OK, SaveChanges writes
' back only the flagged properties to every selected field. Properties the user never touched
' therefore keep each field's own value, even when the fields differ.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Galtarix.Mailroom.Common

Public Class dlgFolderFieldOptions
    ''' <summary>
    ''' Fields being edited; every loop and the 0-index reads assume at least one element.
    ''' </summary>
    Private m_FieldDefs() As CscFolderFieldDef
    Private m_oProject As CscProject
    Private m_oFolder As CscFolderDef
    ''' <summary>
    ''' While True, control change handlers ignore events, so filling controls from the field defs
    ''' is not recorded as a user edit.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Set by any handler on a user edit; Start reports it to the caller and SaveChanges raises
    ''' Modified when it is set.
    ''' </summary>
    Private m_bChanged As Boolean = False
    Private m_bDisable As Boolean = False
    ''' <summary>
    ''' One flag per editable property; SaveChanges writes a property to the field defs only when
    ''' its flag is set.
    ''' </summary>
    Private m_bUseDefaultValueChanged As Boolean
    Private m_bForceCapitalChanged As Boolean
    Private m_bDefaultValueChanged As Boolean
    Private m_bManualConfirmationChanged As Boolean
    Private m_bAlwaysValidChanged As Boolean
    Private m_bFormatterChanged As Boolean
    Private m_bDisplayNameChanged As Boolean
    Private m_bGroupNameChanged As Boolean
    Private m_bVerificationModeChanged As Boolean

    ''' <summary>
    ''' Supplies the localized captions, warnings and list entries used throughout the dialog.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgFolderFieldOptions_lng", GetType(dlgFolderFieldOptions).Module.Assembly)
    ''' <summary>
    ''' Help context id passed to the web help call in InternalShowHelp.
    ''' </summary>
    Private nCONTEXTID As Integer = 2020

#Region "Dialog start"

    Public Sub New()

        ' Set before InitializeComponent so that change events raised while the designer sets up
        ' the controls are ignored.
        m_bDuringLoad = True

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Returns the ShowDialog result; the two ByRef outputs are assigned only on OK, so on Cancel
    ''' they keep whatever the caller passed in.
    ''' </summary>
    Public Function Start(ByVal [Owner] As IWin32Window, ByVal FieldDefs() As CscFolderFieldDef, ByVal oFolder As CscFolderDef, ByVal oProject As CscProject, ByRef bSettingsChanged As Boolean, ByRef bDefaultChanged As Boolean) As DialogResult

        Dim fielDef As CscFolderFieldDef

        m_FieldDefs = FieldDefs
        m_oProject = oProject
        m_oFolder = oFolder

        ' UBound is the last index, so a single field gives 0 and uses that field's name in the
        ' title; three fields give UBound 2 and the title shows 3.
        If UBound(FieldDefs) = 0 Then
            Me.Text = String.Format(m_oResMgr.GetString("FieldProps_1"), m_FieldDefs(0).Name)
        Else
            Me.Text = String.Format(m_oResMgr.GetString("FieldProps_n"), UBound(FieldDefs) + 1)
        End If

        ' Loading is flagged again so that the control setup below does not set any change flags.
        m_bDuringLoad = True

        For Each fielDef In m_FieldDefs

            If fielDef.Derived Then
                m_bDisable = True
            End If

        Next

        ' Init controls from field def
        InitControlsFromFieldDef()

        m_bDuringLoad = False

        ' Blocks until btnOK_Click or btnCancel_Click sets DialogResult and closes the form.
        Start = Me.ShowDialog([Owner])
        If Start = Windows.Forms.DialogResult.OK Then
            bSettingsChanged = m_bChanged
            ' The caller is told the default changed when either the default text or the
            ' use-default checkbox was edited.
            bDefaultChanged = m_bDefaultValueChanged Or m_bUseDefaultValueChanged
        End If

    End Function

    ''' <summary>
    ''' Raised by SaveChanges after OK when any setting was edited.
    ''' </summary>
    Public Event Modified()

#End Region

#Region "Save settings to field definitions"

    ''' <summary>
    ''' Called only from btnOK_Click, before the dialog closes with OK.
    ''' </summary>
    Private Sub SaveChanges()
        Dim fielDef As CscFolderFieldDef
        Dim sFieldFormatter As String

        sFieldFormatter = ""
        ' Index 0 is the "no formatting" entry added by FillFormatterCombo, so it is stored as an
        ' empty formatter name.
        If Me.uceFieldFormatting.SelectedIndex > 0 Then
            sFieldFormatter = Me.uceFieldFormatting.Text
        End If

        ' The same control values go to every selected field, but only for properties whose flag
        ' is set.
        For Each fielDef In m_FieldDefs
            ' save default value
            If m_bDefaultValueChanged Then
                fielDef.DefaultResult = Me.txtDefaultValue.Text
            End If

            ' save use default value
            If m_bUseDefaultValueChanged Then
                fielDef.UseDefaultResult = Me.chkDefault.Checked
            End If

            ' save first character upper case
            If m_bForceCapitalChanged Then
                fielDef.ForceCapital = Me.chkForceCapital.Checked
            End If

            ' save field formatting
            If m_bFormatterChanged Then
                fielDef.FieldFormatter = sFieldFormatter
            End If

            ' save must confirm field
            If m_bManualConfirmationChanged Then
                fielDef.MustConfirmField = Me.chkMustConfirmField.Checked
            End If

            ' save always valid
            If m_bAlwaysValidChanged Then
                fielDef.AlwaysValid = Me.chkAlwaysValid.Checked
            End If

            ' save display name
            If m_bDisplayNameChanged Then
                fielDef.Displayname = txtDisplayName.Text
            End If

            ' save group name
            If m_bGroupNameChanged Then
                fielDef.GroupName = uceGroupName.Text
            End If

            ' save verification mode
            If m_bVerificationModeChanged Then
                ' An unchecked verification box stores Undefined. A checked box maps the radio
                ' index plus one sub-checkbox to a mode, which is the reverse of the mapping in
                ' InitControlsFromFieldDef.
                If chkVerification.Checked Then
                    Select Case optVerificationMode.CheckedIndex
                        Case 0
                            ' For example, index 0 with confirm-without-change ticked gives
                            ' ConfirmWithoutChange, and index 1 with show-values unticked gives
                            ' DoubleKeyingDontShowValues.
                            If chkConfirmWithoutChange.Checked Then
                                fielDef.VerificationMode = CscVerificationMode.CscVM_ConfirmWithoutChange
                            Else
                                fielDef.VerificationMode = CscVerificationMode.CscVM_Confirm
                            End If
                        Case 1
                            If chkDoubleKeyingShowValues.Checked Then
                                fielDef.VerificationMode = CscVerificationMode.CscVM_DoubleKeying
                            Else
                                fielDef.VerificationMode = CscVerificationMode.CscVM_DoubleKeyingDontShowValues
                            End If

                        Case 2
                            fielDef.VerificationMode = CscVerificationMode.CscVM_ReadOnly
                    End Select
                    ' Whenever a verification mode is set, the folder's script is unloaded through
                    ' the project, once for each field.
                    m_oProject.UnloadFolderScript(m_oFolder)
                Else

                    fielDef.VerificationMode = CscVerificationMode.CscVM_Undefined

                End If
            End If

        Next

        If m_bChanged Then
            RaiseEvent Modified()
        End If

    End Sub
#End Region

#Region "Set control states from Field Def"

    ''' <summary>
    ''' Each checkbox property uses the same tri-state rule. If the fields disagree, the box becomes
    ''' Indeterminate; otherwise it takes the first field's value. Text properties show the first
    ''' field's value, with a warning icon when any field differs.
    ''' </summary>
    Private Sub InitControlsFromFieldDef()
        Dim bMultiple As Boolean
        Dim iCountChecked As Integer = 0
        Dim iCountUnchecked As Integer = 0

        Dim fielDef As CscFolderFieldDef
        Dim sVal As String
        Dim vMode As CscVerificationMode

        ' Default Value
        For Each fielDef In m_FieldDefs
            If fielDef.UseDefaultResult Then
                iCountChecked += 1
            Else
                iCountUnchecked += 1
            End If
        Next

        'Set the checked state to intermediate if it could be checked or unchecked.
        If iCountChecked > 0 And iCountUnchecked > 0 Then
            chkDefault.CheckState = CheckState.Indeterminate
        Else
            chkDefault.Checked = m_FieldDefs(0).UseDefaultResult
        End If

        ' Force Capital
        iCountChecked = 0
        iCountUnchecked = 0

        For Each fielDef In m_FieldDefs
            If fielDef.ForceCapital Then
                iCountChecked += 1
            Else
                iCountUnchecked += 1
            End If
        Next

        If iCountChecked > 0 And iCountUnchecked > 0 Then
            chkForceCapital.CheckState = CheckState.Indeterminate
        Else
            chkForceCapital.Checked = m_FieldDefs(0).ForceCapital
        End If

        ' Must Confirm
        iCountChecked = 0
        iCountUnchecked = 0

        For Each fielDef In m_FieldDefs
            If fielDef.MustConfirmField Then
                iCountChecked += 1
            Else
                iCountUnchecked += 1
            End If
        Next

        If iCountChecked > 0 And iCountUnchecked > 0 Then
            chkMustConfirmField.CheckState = CheckState.Indeterminate
        Else
            chkMustConfirmField.Checked = m_FieldDefs(0).MustConfirmField
        End If

        'Always Valid
        iCountChecked = 0
        iCountUnchecked = 0

        For Each fielDef In m_FieldDefs
            If fielDef.AlwaysValid Then
                iCountChecked += 1
            Else
                iCountUnchecked += 1
            End If
        Next

        If iCountChecked > 0 And iCountUnchecked > 0 Then
            chkAlwaysValid.CheckState = CheckState.Indeterminate
        Else
            chkAlwaysValid.Checked = m_FieldDefs(0).AlwaysValid
        End If

        ' the manual confirmation must be done after the always valid settings.  the idea is that
        ' the two controls are related (because if you have to manually confirm the field, it is
        ' not always valid).
        UpdateControls()

        ' display default value
        bMultiple = False
        sVal = m_FieldDefs(0).DefaultResult

        'Check to see if all of the selected fields have the same default value.
        For Each fielDef In m_FieldDefs
            ' String.Compare is case-sensitive here, so defaults differing only in case count as
            ' different and show the warning.
            If String.Compare(sVal, fielDef.DefaultResult) <> 0 Then
                bMultiple = True
                Exit For
            End If
        Next

        If bMultiple Then
            Me.WarningProvider1.SetError(Me.txtDefaultValue, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If

        ' With differing defaults the first field's value is still shown; it is written to all
        ' fields only if the user edits the text.
        Me.txtDefaultValue.Text = sVal

        ' display group name
        FillGroupNameCombo()

        bMultiple = False
        sVal = m_FieldDefs(0).GroupName

        'Check to see if all of the selected fields have the same Group name.
        For Each fielDef In m_FieldDefs
            If String.Compare(sVal, fielDef.GroupName) <> 0 Then
                bMultiple = True
                Exit For
            End If
        Next

        If bMultiple Then
            Me.WarningProvider1.SetError(Me.uceGroupName, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If

        Me.uceGroupName.Text = sVal

        ' The display name and its localizations can be edited only for a single field that is not
        ' derived; with several fields both controls are disabled.
        If m_FieldDefs.Length = 1 Then
            Me.txtDisplayName.Enabled = Not m_FieldDefs(0).Derived
            Me.btnLocalizations.Enabled = Not m_FieldDefs(0).Derived
            Me.txtDisplayName.Text = m_FieldDefs(0).DisplayNameLocalizations.Default
            ToolTip.SetToolTip(Me.btnLocalizations, String.Format(m_oResMgr.GetString("TOOLTIP_Localizations"), m_FieldDefs(0).Name))
        Else
            Me.txtDisplayName.Enabled = False
            Me.btnLocalizations.Enabled = False
        End If

        FillFormatterCombo()

        ' verification
        iCountChecked = 0
        iCountUnchecked = 0

        For Each fielDef In m_FieldDefs
            ' Any mode other than Undefined counts as verification switched on.
            If fielDef.VerificationMode <> CscVerificationMode.CscVM_Undefined Then
                iCountChecked += 1
            Else
                iCountUnchecked += 1
            End If
        Next

        If iCountChecked > 0 And iCountUnchecked > 0 Then
            chkVerification.CheckState = CheckState.Indeterminate
        Else
            chkVerification.Checked = m_FieldDefs(0).VerificationMode <> CscVerificationMode.CscVM_Undefined
        End If

        ' verification mode

        bMultiple = False
        vMode = m_FieldDefs(0).VerificationMode

        For Each fielDef In m_FieldDefs
            If vMode <> fielDef.VerificationMode Then
                bMultiple = True
                Exit For
            End If
        Next

        ' Mixed on and off verification puts the warning on the checkbox and the radio on index 0.
        ' Fields that all verify with different modes put the warning on the radio group and leave
        ' its selection unchanged.
        If chkVerification.CheckState = CheckState.Indeterminate Then
            optVerificationMode.CheckedIndex = 0
            ' set warning icon
            WarningProvider1.SetIconAlignment(chkVerification, ErrorIconAlignment.MiddleLeft)
            WarningProvider1.SetError(chkVerification, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        ElseIf bMultiple Then
            WarningProvider1.SetIconAlignment(optVerificationMode, ErrorIconAlignment.MiddleLeft)
            WarningProvider1.SetError(optVerificationMode, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        Else

            ' The sub-checkboxes are set after CheckedIndex because
            ' optVerificationMode_ValueChanged resets them when the index changes; these
            ' assignments must come last to win.
            Select Case vMode
                Case CscVerificationMode.CscVM_Confirm
                    optVerificationMode.CheckedIndex = 0
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
                Case CscVerificationMode.CscVM_DoubleKeying
                    optVerificationMode.CheckedIndex = 1
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = True
                Case CscVerificationMode.CscVM_ReadOnly
                    optVerificationMode.CheckedIndex = 2
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
                Case CscVerificationMode.CscVM_DoubleKeyingDontShowValues
                    optVerificationMode.CheckedIndex = 1
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
                Case CscVerificationMode.CscVM_ConfirmWithoutChange
                    optVerificationMode.CheckedIndex = 0
                    chkConfirmWithoutChange.Checked = True
                    chkDoubleKeyingShowValues.Checked = False
                Case Else
                    optVerificationMode.CheckedIndex = 0
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
            End Select

        End If

        ' Called again now that the verification checkbox and radio group have their final states.
        UpdateControls()

    End Sub
#End Region

#Region "Control event handlers"

    ''' <summary>
    ''' Saving happens before the result is set, so Start reads the flags as SaveChanges left them.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveChanges()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtDefaultValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDefaultValue.TextChanged
        If Not m_bDuringLoad Then
            m_bChanged = True
            m_bDefaultValueChanged = True
        End If

    End Sub

    Private Sub txtDisplayName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDisplayName.TextChanged
        If Not m_bDuringLoad Then
            m_bChanged = True
            m_bDisplayNameChanged = True
        End If

    End Sub

    Private Sub chkDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefault.CheckedChanged

        If Not m_bDuringLoad Then
            UpdateControls()
            m_bChanged = True
            m_bUseDefaultValueChanged = True
        End If

    End Sub


    Private Sub chkForceCaptial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForceCapital.CheckedChanged

        If Not m_bDuringLoad Then
            UpdateControls()
            m_bChanged = True
            m_bForceCapitalChanged = True
        End If


    End Sub

    ''' <summary>
    ''' Enables dependent controls from the current checkbox and radio states; it changes no values.
    ''' </summary>
    Private Sub UpdateControls()

        ' enable default value depending on useDefault checkbox
        If (chkDefault.CheckState = CheckState.Indeterminate) OrElse (chkDefault.CheckState = CheckState.Checked) Then
            Me.txtDefaultValue.Enabled = True
        Else
            Me.txtDefaultValue.Enabled = False
        End If

        ' enable or disable verification controls
        If Me.chkVerification.CheckState = CheckState.Checked Then
            'enable 
            Me.optVerificationMode.Enabled = True

            ' Each mode enables only its own option: confirm-without-change for index 0,
            ' show-values for index 1, and neither for index 2.
            Select Case Me.optVerificationMode.CheckedIndex
                Case 0
                    Me.chkConfirmWithoutChange.Enabled = True
                    Me.chkDoubleKeyingShowValues.Enabled = False
                Case 1
                    Me.chkConfirmWithoutChange.Enabled = False
                    Me.chkDoubleKeyingShowValues.Enabled = True
                Case 2
                    Me.chkConfirmWithoutChange.Enabled = False
                    Me.chkDoubleKeyingShowValues.Enabled = False
            End Select

        Else
            ' disable the controls
            Me.optVerificationMode.Enabled = False
            Me.chkConfirmWithoutChange.Enabled = False
            Me.chkDoubleKeyingShowValues.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' The formatter list is rebuilt after the formatter dialog so that formatters defined there
    ''' can be selected.
    ''' </summary>
    Private Sub btnDefineFormats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefineFormats.Click

        pApplicationWindow.ShowFormatterDialog()

        FillFormatterCombo()

    End Sub

    ''' <summary>
    ''' Offers the distinct non-empty group names of all fields in the folder, not only the selected
    ''' ones; FindStringExact skips names already in the list.
    ''' </summary>
    Private Sub FillGroupNameCombo()
        Dim sGroup As String
        Dim i As Integer

        For i = 0 To m_oFolder.FolderFields.Count - 1
            sGroup = m_oFolder.FolderFields.Item(i).GroupName
            If Len(sGroup) > 0 Then
                If Me.uceGroupName.FindStringExact(sGroup) = -1 Then
                    Me.uceGroupName.Items.Add(sGroup)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The formatter list is rebuilt from scratch: index 0 is the "no formatting" entry and the
    ''' project's formatters follow in order. The first field's formatter is then selected.
    ''' </summary>
    Private Sub FillFormatterCombo()
        Dim bMultiple As Boolean
        Dim sVal As String
        Dim fielDef As CscFolderFieldDef

        bMultiple = False
        sVal = m_FieldDefs(0).FieldFormatter

        For Each fielDef In m_FieldDefs
            If String.Compare(sVal, fielDef.FieldFormatter) <> 0 Then
                bMultiple = True
                Exit For
            End If
        Next

        If bMultiple Then
            WarningProvider1.SetError(Me.uceFieldFormatting, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If

        Dim iFormatterCount As Integer
        Dim sFormatterName As String
        Dim i As Integer
        Dim iInd As Integer

        Me.uceFieldFormatting.Items.Clear()
        Me.uceFieldFormatting.Items.Add(m_oResMgr.GetString("NoFieldFormatting"))

        iFormatterCount = m_oProject.FieldFormatters.Count

        For i = 0 To iFormatterCount - 1
            sFormatterName = m_oProject.FieldFormatters.Item(i).Name
            Me.uceFieldFormatting.Items.Add(sFormatterName)
        Next

        iInd = Me.uceFieldFormatting.FindStringExact(sVal)
        ' A match at index 0 or no match (-1) both select index 0. An unknown or empty formatter
        ' name therefore shows as "no formatting".
        If iInd > 0 Then
            Me.uceFieldFormatting.SelectedIndex = iInd
        Else
            Me.uceFieldFormatting.SelectedIndex = 0
        End If

    End Sub

    Private Sub uceFieldFormatting_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceFieldFormatting.ValueChanged

        If Not m_bDuringLoad Then
            m_bChanged = True
            m_bFormatterChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Typing a name and picking one from the list both mark the group name as changed.
    ''' </summary>
    Private Sub uceGroupName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceGroupName.TextChanged

        If Not m_bDuringLoad Then
            m_bChanged = True
            m_bGroupNameChanged = True
        End If

    End Sub

    Private Sub uceGroupName_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceGroupName.ValueChanged

        If Not m_bDuringLoad Then
            m_bChanged = True
            m_bGroupNameChanged = True
        End If

    End Sub

    Private Sub chkMustConfirmField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMustConfirmField.CheckedChanged
        If Not m_bDuringLoad Then
            m_bChanged = True
            m_bManualConfirmationChanged = True
            ' Must-confirm and always-valid exclude each other. Unchecking the other box runs its
            ' own handler, so both properties get flagged and saved.
            If chkMustConfirmField.Checked Then
                chkAlwaysValid.Checked = False
            End If
            UpdateControls()
        End If

    End Sub

    Private Sub chkAlwaysValid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysValid.CheckedChanged

        If Not m_bDuringLoad Then
            m_bChanged = True
            m_bAlwaysValidChanged = True

            ' Example: ticking always-valid while must-confirm is ticked unticks must-confirm, and
            ' both flags end up set.
            If chkAlwaysValid.Checked Then
                Me.chkMustConfirmField.Checked = False
            End If

            UpdateControls()
        End If


    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()

    End Sub

    ''' <summary>
    ''' Shared by the Help button and the F1 key handler.
    ''' </summary>
    Private Sub InternalShowHelp()

        Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, oIApplication.WebHelp_Modulename, Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)

    End Sub

    Private Sub dlgFolderFieldOptions_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

    Private Sub chkVerification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVerification.CheckedChanged
        If Not m_bDuringLoad Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True
        End If


    End Sub

    ''' <summary>
    ''' Resets the sub-checkboxes to the new mode's defaults even during load; show-values defaults
    ''' to on for double keying. Only the change flags are guarded by m_bDuringLoad.
    ''' </summary>
    Private Sub optVerificationMode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVerificationMode.ValueChanged
        Select Case optVerificationMode.CheckedIndex
            Case 0
                chkDoubleKeyingShowValues.Checked = False
                chkConfirmWithoutChange.Checked = False
            Case 1
                chkDoubleKeyingShowValues.Checked = True
                chkConfirmWithoutChange.Checked = False
            Case 2
                chkDoubleKeyingShowValues.Checked = False
                chkConfirmWithoutChange.Checked = False
        End Select

        If Not m_bDuringLoad Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True
        End If


    End Sub

    Private Sub chkConfirmWithoutChange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfirmWithoutChange.CheckedChanged
        If Not m_bDuringLoad Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True
        End If

    End Sub

    Private Sub chkDoubleKeyingShowValues_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoubleKeyingShowValues.CheckedChanged
        If Not m_bDuringLoad Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True
        End If


    End Sub

    ''' <summary>
    ''' Opens the localization editor for the first field's display name, which is the only field
    ''' when the button is enabled.
    ''' </summary>
    Private Sub btnLocalizations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocalizations.Click
        Dim bOk As Boolean
        Dim oDlg As dlgLocalizations
        Dim sCaption As String
        Dim sProperty As String
        Dim oFieldDef As CscFolderFieldDef
        Dim sDefaultPrev As String

        oDlg = New dlgLocalizations

        sCaption = String.Format(m_oResMgr.GetString("CAPTION_DlgLocalizations"), m_FieldDefs(0).Name)
        sProperty = m_oResMgr.GetString("DisplayName")

        oFieldDef = m_FieldDefs(0)

        sDefaultPrev = oFieldDef.DisplayNameLocalizations.Default

        ' An unsaved edit in the text box is written into the default localization first, so the
        ' localization editor starts from what the user typed.
        If m_bDisplayNameChanged Then
            oFieldDef.DisplayNameLocalizations.Default = Me.txtDisplayName.Text
        End If

        bOk = oDlg.Start(Me, m_oProject, oFieldDef.DisplayNameLocalizations, oIApplication.MsgBoxTitle, sCaption, sProperty)


        ' On accept, the text box shows the resulting default and Cancel is disabled, leaving OK
        ' as the dialog's button to close it.
        If bOk Then
            btnCancel.Enabled = False
            Me.txtDisplayName.Text = oFieldDef.DisplayNameLocalizations.Default
            m_bChanged = True
        Else
            ' On decline, the temporary write above is undone by restoring the earlier default.
            If m_bDisplayNameChanged Then
                oFieldDef.DisplayNameLocalizations.Default = sDefaultPrev
            End If
        End If

        oDlg.Dispose()
        oDlg = Nothing

    End Sub
#End Region

End Class
