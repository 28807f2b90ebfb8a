' Edits the settings of one or more field definitions of a class in a modal dialog, then writes
' the edited settings back to those fields. Start keeps the fields, class and project in
' class-level fields and sets the title. It also sets which training and correction controls are
' enabled, then shows the dialog and, on OK, reports three grouped change flags to the caller.
' SaveChanges copies only the settings whose change flag is set into every selected field, and on
' request into the field with the same index in the classes below.
Option Explicit On 

Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Imports Galtarix.Shared
Imports Infragistics.Win

Partial Public Class dlgFieldOptions
    Inherits System.Windows.Forms.Form

#Region "Attributes"

    '' the following variables are used to note changes made in the dialog


#End Region

#Region "Controls"


#End Region

#Region "Methods"

    Public Function Start(ByVal Owner As System.Windows.Forms.IWin32Window, ByVal FieldDefs() As CscFieldDef, _
                            ByVal oClass As CscClass, ByVal oProject As CscProject, _
                            ByRef bSettingsChanged As Boolean, ByRef bDefaultChanged As Boolean, _
                            ByRef bTrainingPropsChanged As Boolean) As System.Windows.Forms.DialogResult

        Dim oField As Galtarix.Cascade.Project.CscFieldDef

        m_FieldDefs = FieldDefs
        m_oProject = oProject
        m_oClass = oClass
        ' UBound gives the last index, so 0 means a single field whose name goes in the title; for
        ' three fields UBound is 2 and the title shows 3.
        If UBound(FieldDefs) = 0 Then
            Me.Text = String.Format(m_oResMgr.GetString("FieldProps_1"), FieldDefs(0).Name)
        Else
            Me.Text = String.Format(m_oResMgr.GetString("FieldProps_n"), UBound(FieldDefs) + 1)
        End If

        ' The load flag stays True until InitControlsFromFieldDef has filled the controls, and is
        ' cleared only after that.
        m_bDuringLoad = True
        For Each oField In m_FieldDefs
            ' m_bDisable becomes True if any one of the fields is derived and has an empty
            ' locator, and it is never reset here.
            If oField.Locator = "" And oField.Derived Then
                m_bDisable = True
            End If

            Dim bShowInTraining = False
            Dim oLoc = GetAssignedLocator(oClass, oField.Index)
            If Not oLoc Is Nothing Then
                ' A field counts as a table field when its TableModelName, read through the
                ' ICscFieldDef interface, is not empty.
                Dim bLocatorIsTable = Len(CType(oField, Galtarix.Cascade.Project.ICscFieldDef).TableModelName) > 0
                Dim TrainableSrcLocs As List(Of LocatorInfo) = Nothing
                ' The list comes back through the ByRef argument; a field is trainable here only
                ' if at least one trainable source locator is found.
                GetTrainableSrcLocators(oClass, oLoc.Name, oLoc.SubFieldName, True, TrainableSrcLocs, bLocatorIsTable)
                If TrainableSrcLocs.Count > 0 Then
                    bShowInTraining = True
                End If
            End If
            ' These Enabled values are reassigned on every pass, so with several fields the last
            ' field in the array decides them.
            Me.chkShowInTrainingDialog.Enabled = bShowInTraining
            ' Monitoring for automatic training needs all three project switches plus a trainable
            ' source locator for this field.
            If oProject.OLEnabled And oProject.OLSpecificEnabled And oProject.OLAutomaticTrainingEnabled And bShowInTraining Then
                Me.chkMonitorForAutoTraining.Enabled = True
            Else
                Me.chkMonitorForAutoTraining.Enabled = False
            End If

            'Disable some options for locators that do not support character info
            If oLoc Is Nothing OrElse Not InternalGetIfSupportCharacterInfo(oClass, oLoc.Name, True) Then
                ' grpCorrection is only ever disabled in this loop, so one field without a locator
                ' or without character-info support disables it for all fields.
                Me.grpCorrection.Enabled = False
            End If
        Next

        InitControlsFromFieldDef()
        m_bDuringLoad = False

        Dim dlgResult As System.Windows.Forms.DialogResult = Me.ShowDialog(Owner)
        If dlgResult = System.Windows.Forms.DialogResult.OK Then
            ' These are only written when the user confirms with OK. On cancel the caller's values
            ' are left as they were.
            bSettingsChanged = m_bChanged
            ' The caller gets combined flags, so it can tell that a default or training setting
            ' changed but not which one.
            bDefaultChanged = m_bDefaultValueChanged Or m_bUseDefaultValueChanged
            bTrainingPropsChanged = m_bShowInTrainingDialogChanged Or m_bMonitorForAutoTrainingChanged
        End If
        Return dlgResult

    End Function

    ''' <summary>
    ''' Every field passed to Start is saved against m_oClass, and bRecursive is passed on to reach
    ''' the classes below.
    ''' </summary>
    Private Sub SaveChanges(ByVal bRecursive As Boolean)

        Dim oField As Galtarix.Cascade.Project.CscFieldDef

        For Each oField In m_FieldDefs
            SaveChangesForFieldAndClass(m_oClass, oField, bRecursive)
        Next

    End Sub

    Private Sub SaveChangesForFieldAndClass(ByVal oClass As CscClass, ByVal oField As CscFieldDef, ByVal bRecursive As Boolean)

        ' Index 0 of the formatter list, or no selection, saves an empty formatter name instead of
        ' the displayed text.
        Dim sFormatter As String = ""

        If uceFieldFormatting.SelectedIndex > 0 Then
            sFormatter = uceFieldFormatting.Text
        End If

        If m_bMinCopyConfChanged Then
            ' The dialog holds percentages that the field stores as fractions; for example 85 is
            ' stored as 0.85.
            oField.LocatorCopyThreshold = m_MinCopyConf / 100
        End If

        If m_bMinValidDistChanged Then
            oField.LocatorDistance = m_MinValidDist / 100
        End If

        If m_bMinValidConfChanged Then
            oField.LocatorThreshold = m_MinValidConf / 100
        End If

        If m_bDefaultValueChanged Then
            oField.DefaultResult = txtDefaultValue.Text
        End If

        If m_bUseDefaultValueChanged Then
            oField.UseDefaultResult = chkDefault.Checked
        End If

        If m_bForceCapitalChanged Then
            oField.ForceCapital = chkForceCapital.Checked
        End If

        If m_bShowInTrainingDialogChanged Then
            oField.ShowInTrainingDialog = chkShowInTrainingDialog.Checked
        End If

        If m_bFormatterChanged Then
            oField.FieldFormatter = sFormatter
        End If

        If m_bRereadChanged Then
            oField.RereadProfileId = m_CurrentProfileId
        End If

        If m_bRereadMinConfChanged Then
            oField.RereadMinConf = m_RereadMinConf / 100
        End If

        If m_bManualConfirmationChanged Then
            oField.MustConfirmField = chkMustConfirmField.Checked
        End If

        If m_bAlwaysValidChanged Then
            oField.AlwaysValid = chkAlwaysValid.Checked
        End If

        If m_bDisplayNameChanged Then
            oField.Displayname = txtDisplayName.Text
        End If

        If m_bGroupNameChanged Then
            oField.GroupName = uceGroupName.Text
        End If

        If m_bCorrectThisFieldChanged Then
            oField.ShowInCorrection = chkCorrection.Checked
        End If

        If m_bCorrectionModeChanged Then
            ' Each list position 0 to 3 is stored as the same number; any other index leaves the
            ' current mode as it is.
            If uceCorrectionMode.SelectedIndex = 0 Then
                oField.CorrectionMode = 0
            ElseIf uceCorrectionMode.SelectedIndex = 1 Then
                oField.CorrectionMode = 1
            ElseIf uceCorrectionMode.SelectedIndex = 2 Then
                oField.CorrectionMode = 2
            ElseIf uceCorrectionMode.SelectedIndex = 3 Then
                oField.CorrectionMode = 3
            End If
        End If

        ' Short.Parse throws FormatException if the chosen control's text is not an integer within
        ' the Short range.
        If m_bCorrectionValueChanged Then
            'What property is being saved is based on the correction mode chosen, but before
            'we saved it based on the label at the top of the numeric control
            'At this point it is based on the control the mode is displayed in
            If uceCorrectionMode.SelectedIndex = 3 Then
                'Save from the proportion value
                oField.CorrectionLimit = Short.Parse(uteProportion.Text)
            Else
                'Save from the num char value
                oField.CorrectionLimit = Short.Parse(nudValueN.Text)
            End If
        End If

        ' With verification on, the radio index and its sub-checkbox pick one of five modes; an
        ' index outside 0 to 2 keeps the old mode, but the script is still unloaded.
        If m_bVerificationModeChanged Then
            If chkVerification.Checked Then
                If optVerificationMode.CheckedIndex = 0 Then
                    ' Verify w/o change
                    If chkConfirmWithoutChange.Checked Then
                        oField.VerificationMode = CscVerificationMode.CSC_VM_CONFIRM_FROM_IMAGE
                    Else
                        oField.VerificationMode = CscVerificationMode.CSC_VM_CONFIRM_FROM_RESULT
                    End If
                ElseIf optVerificationMode.CheckedIndex = 1 Then
                    ' Double keying
                    If chkDoubleKeyingShowValues.Checked Then
                        oField.VerificationMode = CscVerificationMode.CSC_VM_DOUBLE_KEY_WITH_RESULTS
                    Else
                        oField.VerificationMode = CscVerificationMode.CSC_VM_DOUBLE_KEY
                    End If
                ElseIf optVerificationMode.CheckedIndex = 2 Then
                    ' Dictionary lookup
                    oField.VerificationMode = CscVerificationMode.CSC_VM_DICTIONARY_LOOKUP
                End If
                'Auto-unload scripts, so that the GO.VBs will be re-generated
                m_oProject.UnloadScript(m_oClass)
            Else
                'Turn verification off
                'GENERQDR-19517 - Invalid value supplied for enum CscVerificationMode = CSC_VM_NO_VERIFICATION
                oField.VerificationMode = CscVerificationMode.CSC_VM_DOES_NOT_REQUIRE_VERIFICATION
            End If
        End If


        If m_bUseForStatisticsChanged Then
            oField.UseForStatistics = chkUseForStatistics.Checked
        End If

        If m_bMonitorForAutoTrainingChanged Then
            ' Turning monitoring off is always applied, while turning it on is applied only if the
            ' field's locator is trainable; if the checkbox already matches the field, nothing is
            ' written.
            If oField.AutomaticTraining And Not chkMonitorForAutoTraining.Checked Then
                oField.AutomaticTraining = chkMonitorForAutoTraining.Checked
            ElseIf Not oField.AutomaticTraining And chkMonitorForAutoTraining.Checked Then
                If isFieldLocatorTrainable(oClass, oField) Then
                    oField.AutomaticTraining = chkMonitorForAutoTraining.Checked
                End If
            End If
        End If

        If bRecursive Then
            ' A positive ClassID walks this class's subclasses; otherwise the walk starts at the
            ' project's base classes. Both collections are read from index 1 up to Count.
            If oClass.ClassID > 0 Then
                For i = 1 To oClass.SubClasses.Count
                    Dim oSubClass As CscClass = oClass.SubClasses.Item(i)
                    ' The matching field in each class is found by the same field index, and every
                    ' recursive call writes the same control values to that field and then goes
                    ' down to that class's own subclasses.
                    Dim oSubField As CscFieldDef = oSubClass.Fields.ItemByIndex(oField.Index)
                    SaveChangesForFieldAndClass(oSubClass, oSubField, bRecursive)
                Next
            Else
                For i = 1 To m_oProject.BaseClasses.Count
                    Dim oSubClass As CscClass = m_oProject.BaseClasses.Item(i)
                    Dim oSubField As CscFieldDef = oSubClass.Fields.ItemByIndex(oField.Index)
                    SaveChangesForFieldAndClass(oSubClass, oSubField, bRecursive)
                Next
            End If
        End If


    End Sub


#End Region


End Class
