' A WinForms settings tab that edits a project's validation methods and a few validation options.
' Initialize stores the project and a flag, then RefreshSettings fills the grid and controls while
' m_bDuringLoad keeps the change handlers quiet. Adding, renaming and removing methods change the
' project's ValidationMethods collection at once. The two instance spinners also write through in
' their ValueChanged handlers, but the two checkboxes only reach the project when Save runs
' SaveChangesBackToProject. Each accepted change raises SettingsChanged, and each grid row keeps
' its method name in its item data string, so lookups go by that name.
Imports Galtarix.OEM
Imports Galtarix.TransConf.Repository.[Interface]
Imports System.ComponentModel
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Shared.WPF.Services
Imports Galtarix.Shared.WPF.Dialogs

Public Class ctlValidationMethods
    Implements IProjectSettingsTabViewModel

#Region "Member Variables"
    ''' <summary>
    ''' Set by Initialize; the value handlers check it for Nothing because control events can fire
    ''' before Initialize has run.
    ''' </summary>
    Private m_Project As CscProject
    ''' <summary>
    ''' True only while RefreshSettings loads values into the controls, so the ValueChanged and
    ''' CheckedChanged events that loading triggers neither write back to the project nor raise
    ''' SettingsChanged.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Copied from ioem.IsTotalAgility; when True the general group is hidden, and the flag is
    ''' passed on to the regular-expression and multi-field script dialogs.
    ''' </summary>
    Private m_bIsCebpm As Boolean
    Public Event SettingsChanged()
    Public Event InquireFolderingEnabled(ByRef bEnabled As Boolean)
    ''' <summary>
    ''' Cleared only while a handler puts a rejected spinner value back, so that reset does not
    ''' re-enter the handler and try to write the old value to the project again.
    ''' </summary>
    Private m_bEvalEvent As Boolean = True
#End Region

#Region "IProjectSettingsTabViewModel"
    ''' <summary>
    ''' Must run before the tab is used, because every handler and helper reads m_Project and
    ''' m_bIsCebpm.
    ''' </summary>
    Public Sub Initialize(project As CscProject, ioem As IOEM_ProjectBuilder, projectType As ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        ' project und ioem brauchen wir hier noch
        m_Project = project
        m_bIsCebpm = ioem.IsTotalAgility
        RefreshSettings()
    End Sub
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Throw New NotImplementedException()
    End Function
    ''' <summary>
    ''' Only the two checkbox values are written here; instance counts and method list changes were
    ''' already applied to the project when they were made.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
        SaveChangesBackToProject()
    End Sub
#End Region

#Region " Windows Form-Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        ' A transparent BackColor is only accepted because SupportsTransparentBackColor was
        ' enabled in the SetStyle call just above.
        BackColor = Color.Transparent

    End Sub

    Public Sub SetNudInstancesEnabled(ByVal bEnabled As Boolean)
        nudInstances.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Reloads everything from the project and selects the first row, if any, so Rename, Remove and
    ''' Properties act on an item right away.
    ''' </summary>
    Public Sub RefreshSettings()
        m_bDuringLoad = True
        InitControlsFromProject()
        If MpsValMethodList.ListCount > 0 Then
            MpsValMethodList.set_Selected(0, True)
        End If
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Runs with m_bDuringLoad False, so each Value change here fires nudValFolders_ValueChanged
    ''' and is written to the project. For example, disabling with the spinner at 3 sets it to 1,
    ''' which calls SetFolderValidationInstance(0).
    ''' </summary>
    Public Sub FolderingEnabled(ByVal bEnabled As Boolean)
        lblValFolders.Enabled = bEnabled
        nudValFolders.Enabled = bEnabled
        If bEnabled Then
            nudValFolders.Value = m_Project.FolderValidationInstance
            nudValFolders.Maximum = nudInstances.Value
        Else
            nudValFolders.Value = 1
        End If
    End Sub

#End Region

#Region " Speichern der Einstellungen nach oder über "

    Private Sub SaveChangesBackToProject()
        'Relevant für IPP ab 4.2x Version, weil dort bei der Ordner-Verifizierung 
        'eine neue Einstellung zur Verfügung steht!
        m_Project.DisplayClassComboInValidation = chkReclassify.Checked
        m_Project.UseTableExtractionInValidation = chkExtractTables.Checked

    End Sub

#End Region

#Region " Initialisieren der Steuerelement-Werte "

    ''' <summary>
    ''' Rebuilds the grid from scratch with two columns and no row headers, then copies the
    ''' project's options into the controls; callers wrap it in m_bDuringLoad.
    ''' </summary>
    Private Sub InitControlsFromProject()
        Dim i As Integer, j As Integer, oValMethod As CscValidationMethod

        MpsValMethodList.Clear()
        MpsValMethodList.Columns = 2
        MpsValMethodList.OpenEnded = True
        MpsValMethodList.set_ColumnText(0, ctlValidationMethods_lng.Validation_Name)
        MpsValMethodList.set_ColumnText(1, ctlValidationMethods_lng.Type)
        MpsValMethodList.RowHeaderAppearance = RowHeaderAppearanceConstants.MpsRowHeadersNone

        chkReclassify.Checked = m_Project.DisplayClassComboInValidation
        chkExtractTables.Checked = m_Project.UseTableExtractionInValidation
        nudInstances.Value = m_Project.ValidationInstances

        ' These fixed sizes and positions let the methods group take over the space left by the
        ' hidden general group.
        If m_bIsCebpm Then
            gbGeneral.Visible = False
            gbValMethods.Width = 633
            gbValMethods.Height = 395
            gbValMethods.Left = 7
            gbValMethods.Top = 12
        End If

        ' Invoice projects keep their instance count locked.
        lblInstances.Enabled = Not m_Project.IsInvoiceProject
        nudInstances.Enabled = Not m_Project.IsInvoiceProject
        lblValFolders.Enabled = m_Project.FolderingEnabled
        nudValFolders.Enabled = m_Project.FolderingEnabled
        nudValFolders.Value = m_Project.FolderValidationInstance
        ' The folder spinner is capped at the instance count only while foldering is enabled.
        If nudValFolders.Enabled Then
            nudValFolders.Maximum = nudInstances.Value
        End If
        ' Rows follow collection order: column 0 holds the editable name, column 1 the type
        ' display name, and the item data string holds the name used for later lookups.
        For i = 0 To m_Project.ValidationMethods.Count - 1
            oValMethod = m_Project.ValidationMethods.ItemByIndex(i)
            j = MpsValMethodList.AddItem(oValMethod.Name)

            MpsValMethodList.set_CellText(j, 1, oValMethod.TypeDisplayName)
            MpsValMethodList.set_ItemDataString(j, oValMethod.Name)
        Next
        Call UpdateButtonStates()
    End Sub

    ''' <summary>
    ''' Remove, Rename and Properties all need a row to act on, so they follow the row count.
    ''' </summary>
    Private Sub UpdateButtonStates()
        If MpsValMethodList.ListCount > 0 Then
            btnRemove.Enabled = True
            btnRename.Enabled = True
            btnProperties.Enabled = True
        Else
            btnRemove.Enabled = False
            btnRename.Enabled = False
            btnProperties.Enabled = False
        End If
    End Sub
#End Region

#Region " Click-Handler für Bedienelemente "
    ''' <summary>
    ''' Checks in a fixed order: empty name, underscore or space, unchanged name, name already
    ''' taken, and only then renames in the project. For example, renaming "Check1" to "Check 1" is
    ''' rejected for the space, while leaving "Check1" unchanged does nothing and raises no event.
    ''' </summary>
    Private Sub MpsValMethodList_AfterEdit(ByVal sender As System.Object, ByVal e As _IMpsTreeGridEvents_AfterEditEvent) Handles MpsValMethodList.AfterEdit
        Dim sOldValidation As String
        Dim sNewValidation As String = e.newString

        ' The old name comes from the item data string, because the cell text already holds the
        ' edited value.
        sOldValidation = MpsValMethodList.get_ItemDataString(e.index)
        If Len(sNewValidation) = 0 Then
            MsgBox(ctlValidationMethods_lng.EmptyValidationName, MsgBoxStyle.OkOnly, MsgBoxTitle)
            e.cancel = True
            Exit Sub
        End If
        ' Names containing an underscore or a space are refused.
        If InStr(sNewValidation, "_") > 0 Or InStr(sNewValidation, " ") > 0 Then
            MsgBox(ctlValidationMethods_lng.InvalidChars, MsgBoxStyle.OkOnly, MsgBoxTitle)
            e.cancel = True
            Exit Sub
        End If
        If sOldValidation <> sNewValidation Then
            'Check if validation name is already in use
            If m_Project.ValidationMethods.ItemExists(sNewValidation) Then
                e.cancel = True
                MsgBox(String.Format(ctlValidationMethods_lng.ValidationExists, sNewValidation), MsgBoxStyle.OkOnly, MsgBoxTitle)
            Else
                'Rename validation method
                m_Project.ValidationMethods.Rename(sOldValidation, sNewValidation)
                'Update Display
                MpsValMethodList.set_ItemDataString(e.index, sNewValidation)
                'Das hat das Solve-Script und die Validation-Scripts als Parameter, also müssen die Script-
                'Ausdrücke aktualisiert werden.
                If m_Project.ValidationMethods.Item(e.index).TypeName = "ScriptValidation1" Or m_Project.ValidationMethods.Item(e.index).TypeName = "ScriptValidation2" Then
                    'für den User einen Hinweis ausgeben, dass das Scripting aktualisiert werden muss!!
                    MsgBox(String.Format(ctlValidationMethods_lng.ScriptValidationChanged, sOldValidation), MsgBoxStyle.OkOnly, MsgBoxTitle)
                End If
                ' Raised only after the rename has been applied to both the project and the row's
                ' data string.
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only column 0 starts an in-place edit, so the type column is never edited by hand.
    ''' </summary>
    Private Sub MpsValMethodList_ItemClickAgain(ByVal sender As System.Object, ByVal e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsValMethodList.ItemClickAgain
        If e.index >= 0 And e.colNum = 0 Then
            MpsValMethodList.StartEdit(e.index, e.colNum)
        End If
    End Sub
    Private Sub MpsValMethodList_ItemDblClick(ByVal sender As System.Object, ByVal e As _IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsValMethodList.ItemDblClick
        ShowCurrentProperties()
    End Sub

    ''' <summary>
    ''' An exception from StartEdit is swallowed, and the name stays as it was.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If MpsValMethodList.ListIndex >= 0 Then
            Try
                MpsValMethodList.StartEdit(MpsValMethodList.ListIndex, 0)
            Catch exc As Exception
                'Rename canceled.
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Removal needs an explicit Yes; No and Cancel leave the project and the grid unchanged.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim sValidation As String

        If MpsValMethodList.ListIndex >= 0 Then
            sValidation = MpsValMethodList.get_ItemDataString(MpsValMethodList.ListIndex)

            If MsgBox(String.Format(ctlValidationMethods_lng.DelValidation, sValidation),
                      MsgBoxStyle.YesNoCancel, MsgBoxTitle) = MsgBoxResult.Yes Then
                ' The method is removed from the project before its row. If RemoveByName throws,
                ' the row stays, the message is shown and no event is raised.
                Try
                    'Remove validation method
                    m_Project.ValidationMethods.RemoveByName(sValidation)

                    'Update display
                    MpsValMethodList.RemoveItem(MpsValMethodList.ListIndex)
                    ' After RemoveItem, whatever index the grid now reports is selected again, so
                    ' a remaining row stays active.
                    If MpsValMethodList.ListIndex > -1 Then
                        MpsValMethodList.set_Selected(MpsValMethodList.ListIndex, True)
                    End If
                    Call UpdateButtonStates()
                    RaiseEvent SettingsChanged()
                Catch exc As Exception
                    MsgBox(exc.Message, MsgBoxStyle.Information, MsgBoxTitle)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Proposes a free default name, then reopens the new-method dialog until it returns a name not
    ''' yet in the project. A Nothing result or an empty name ends without adding anything. On
    ''' success the method is added, selected and opened in its properties dialog.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim sValidation As String = "", i As Integer
        Dim sValidationType As String = "", oValidation As CscValidationMethod, bValidNameNotAdded As Boolean

        sValidation = GetUniqueValidationName(ctlValidationMethods_lng.DefaultValidationName)

        Do
            oValidation = dlgNewValidationMethod.DisplayNewValidationDlg(Me, sValidation, sValidationType)
            If oValidation Is Nothing Then
                Exit Sub
            End If
            If sValidationType = "DateValidation" Then
                ' Each date validation returned by the dialog gets today's date as its reference
                ' date, before its name is checked.
                CType(oValidation, CscDateValidation).SetReferenceDate(Now.Day, Now.Month, Now.Year)
            End If
            If Len(sValidation) > 0 Then
                'Check if validation name is already in use
                If Not (m_Project.ValidationMethods.ItemExists(sValidation)) Then
                    bValidNameNotAdded = True
                Else
                    MsgBox(String.Format(ctlValidationMethods_lng.ValidationExists, sValidation), MsgBoxStyle.OkOnly, MsgBoxTitle)
                End If
            Else
                MsgBox(ctlValidationMethods_lng.EmptyValidationName, MsgBoxStyle.OkOnly, MsgBoxTitle)
                Exit Sub
            End If
        Loop Until bValidNameNotAdded

        ' The name is assigned only after the loop has confirmed it is unused, and the project is
        ' updated before the grid row is added.
        oValidation.Name = sValidation
        m_Project.ValidationMethods.Add(oValidation)

        i = MpsValMethodList.AddItem(sValidation)
        MpsValMethodList.set_CellText(i, 1, oValidation.TypeDisplayName)
        MpsValMethodList.set_ItemDataString(i, sValidation)

        MpsValMethodList.ListIndex = i
        MpsValMethodList.set_Selected(i, True)

        Call UpdateButtonStates()
        RaiseEvent SettingsChanged()

        ShowCurrentProperties()
    End Sub

    Private Sub btnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperties.Click
        ShowCurrentProperties()
    End Sub

    ''' <summary>
    ''' Hides the project's script window, then opens the dialog that matches the selected method's
    ''' TypeName. A TypeName not listed opens nothing and raises nothing. Each dialog reports
    ''' whether it changed anything, and only then is SettingsChanged raised.
    ''' </summary>
    Private Sub ShowCurrentProperties()
        Dim bSettingsChanged As Boolean = False
        Dim oCurrentValMethod As CscValidationMethod
        Dim sCurrentValidation As String

        m_Project.HideScriptWindow()
        If MpsValMethodList.ListIndex >= 0 Then
            sCurrentValidation = MpsValMethodList.get_ItemDataString(MpsValMethodList.ListIndex)
            oCurrentValMethod = m_Project.ValidationMethods.ItemByName(sCurrentValidation)
            ' Kapselung der Dialoge ins WPF
            Dim oMetaWindow As IMetaWindow = New MetaWindowWinForms(Me.ParentForm)

            Select Case oCurrentValMethod.TypeName
                Case "DateValidation"
                    bSettingsChanged = dlgDateValidation.DisplayValidationDlg(oCurrentValMethod,
                                                                             m_Project, oMetaWindow)
                Case "StandardValidationMethod"
                    bSettingsChanged = dlgStandardValidation.DisplayValidationDlg(oCurrentValMethod,
                                                                                  m_Project, oMetaWindow)
                Case "RegExpValidation"
                    bSettingsChanged = dlgRegExpValidation.DisplayValidationDlg(oCurrentValMethod,
                                                                                m_Project, oMetaWindow, m_bIsCebpm)
                Case "ScriptValidation1"
                    bSettingsChanged = dlgSingleFieldScriptValidation.DisplayValidationDlg(oCurrentValMethod,
                                                                                           m_Project,
                                                                                           oMetaWindow)
                Case "ScriptValidation2"
                    bSettingsChanged =
                        dlgMultiFieldScriptValidation.DisplayValidationDlg(oCurrentValMethod, m_Project,
                                                                           oMetaWindow, m_bIsCebpm)
                Case "InvoiceValidation"
                    bSettingsChanged = dlgInvoiceValidation.DisplayValidationDlg(oCurrentValMethod, m_Project,
                                                                                 oMetaWindow)
            End Select
            If bSettingsChanged Then
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the base name if it is free, otherwise the first free name made by appending 1, 2, 3
    ''' and so on. For example, with "Validation" and "Validation1" taken, it tries "Validation1",
    ''' then "Validation2", and returns "Validation2".
    ''' </summary>
    Private Function GetUniqueValidationName(ByVal ValidationName As String) As String
        Dim bFound As Boolean = False, i = 1, sValName As String

        If Not m_Project.ValidationMethods.ItemExists(ValidationName) Then
            GetUniqueValidationName = ValidationName
        Else
            bFound = False
            Do
                sValName = ValidationName & i.ToString
                i = i + 1
                bFound = m_Project.ValidationMethods.ItemExists(sValName)
            Loop While bFound = True
            GetUniqueValidationName = sValName
        End If
    End Function

#End Region

    Private Sub nudInstances_EnabledChanged(sender As Object, e As EventArgs) Handles nudInstances.EnabledChanged
    End Sub

    ''' <summary>
    ''' Writes the count to the project as soon as it changes. If the project rejects the value, the
    ''' spinner goes back to the project's current count with m_bEvalEvent cleared, and the error
    ''' icon shows the message until a later successful write clears it.
    ''' </summary>
    Private Sub nudInstances_ValueChanged(sender As Object, e As EventArgs) Handles nudInstances.ValueChanged
        If m_bEvalEvent Then
            If m_Project IsNot Nothing AndAlso m_bDuringLoad = False Then
                Try
                    m_Project.ValidationInstances = Convert.ToInt32(nudInstances.Value)
                    If nudInstances.Enabled Then
                        If nudInstances.Value > m_Project.ValidationInstances Then
                            nudValFolders.Value = m_Project.ValidationInstances
                        End If
                        ' Lowering NumericUpDown.Maximum below the current Value moves Value down
                        ' to it. For example, going from 4 instances to 2 with the folder spinner
                        ' at 3 sets that spinner to 2, which fires nudValFolders_ValueChanged and
                        ' calls SetFolderValidationInstance(1).
                        nudValFolders.Maximum = m_Project.ValidationInstances
                    End If
                    ErrorProvider1.Clear()
                    RaiseEvent SettingsChanged()
                Catch ex As Exception
                    m_bEvalEvent = False
                    nudInstances.Value = m_Project.ValidationInstances
                    m_bEvalEvent = True
                    ErrorProvider1.SetIconAlignment(nudInstances, ErrorIconAlignment.MiddleLeft)
                    ErrorProvider1.SetError(nudInstances, ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The spinner counts from 1 while SetFolderValidationInstance receives the value minus one, so
    ''' a spinner value of 1 sends 0. A rejected value is put back from FolderValidationInstance and
    ''' reported in a message box.
    ''' </summary>
    Private Sub nudValFolders_ValueChanged(sender As Object, e As EventArgs) Handles nudValFolders.ValueChanged
        If m_bEvalEvent Then
            If m_Project IsNot Nothing AndAlso m_bDuringLoad = False Then
                Try
                    m_Project.SetFolderValidationInstance(Convert.ToInt32(nudValFolders.Value) - 1)
                    RaiseEvent SettingsChanged()
                Catch ex As Exception
                    m_bEvalEvent = False
                    nudValFolders.Value = m_Project.FolderValidationInstance
                    m_bEvalEvent = True
                    MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only signals the change; the checkbox value reaches the project when Save runs.
    ''' </summary>
    Private Sub chkReclassify_CheckedChanged(sender As Object, e As EventArgs) Handles chkReclassify.CheckedChanged
        If m_bEvalEvent Then
            If m_Project IsNot Nothing AndAlso m_bDuringLoad = False Then
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like chkReclassify, this only raises SettingsChanged, and Save writes the value.
    ''' </summary>
    Private Sub chkExtractTables_CheckedChanged(sender As Object, e As EventArgs) Handles chkExtractTables.CheckedChanged
        If m_bEvalEvent Then
            If m_Project IsNot Nothing AndAlso m_bDuringLoad = False Then
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub

End Class
