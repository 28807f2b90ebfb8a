' Lets the user edit the ordered list of required field names of a multi-field script validation,
' try the validation out with test values, and copy a generated script skeleton. The field names
' live in m_oScriptValidation and are mirrored row for row in FieldGrid, which is bound to a
' one-table DataSet. Every add, delete, move and rename changes the validation object and the grid
' at the same index, so grid row indexes and validation field indexes must stay aligned. After
' each such change, UpdateScriptCode rebuilds the sample script from the current fields, the
' chosen data type and the event type. ShowValidationDlg sets everything up while m_bInitializing
' is set, then shows the form modally.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Image
Imports Galtarix.Memphis.TreeGrid
Imports System.ComponentModel

Public Class dlgMultiFieldScriptValidation

    ''' <summary>
    ''' Validation being edited. It owns the ordered required field names, and the grid's row
    ''' indexes are passed to it directly.
    ''' </summary>
    Private m_oScriptValidation As CscMultiFieldScriptValidation
    ''' <summary>
    ''' True only while ShowValidationDlg fills the controls, so the event type combo handlers do
    ''' not write back while its index is being set.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Set by add, delete, move, rename and a committed event type change. It decides whether
    ''' ShowValidationDlg reports a change.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private m_oProject As CscProject
    ''' <summary>
    ''' Must be assigned before ShowValidationDlg runs, because that method reads it to hide a group
    ''' box, shrink the grid and force the document event type.
    ''' </summary>
    Private m_bIsCebpm As Boolean

    ''' <summary>
    ''' Help context passed to ShowHelp by both the F1 key and the Help button.
    ''' </summary>
    Private nCONTEXTID As Integer = 2029

    ''' <summary>
    ''' RefreshUltraWinGrid has to come after InitializeComponent, because FieldGrid only exists
    ''' from then on. The same call runs again when system colors change.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        RefreshUltraWinGrid(FieldGrid)
    End Sub

    ''' <summary>
    ''' Creates the dialog, runs it and disposes it. The result is True only when the user confirmed
    ''' with OK after making a change.
    ''' </summary>
    Public Shared Function DisplayValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow, ByVal isCebpm As Boolean) As Boolean
        Dim oDlg As New dlgMultiFieldScriptValidation
        oDlg.m_bIsCebpm = isCebpm
        oDlg.Text = ProjectExt.PropertyDlgCaption(oValidation.TypeDisplayName, oValidation.Name)
        DisplayValidationDlg = oDlg.ShowValidationDlg(oValidation, oProject, oParent)
        oDlg.Dispose()
    End Function

	''' <summary>
	''' The setup order matters: InitFieldGrid must create the DataSet before FillFieldGrid casts
	''' DataSource. InitDateTypeCombobox must run before UpdateScriptCode, which reads
	''' uceDataTypes.SelectedItem.
	''' </summary>
	Public Function ShowValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As Boolean
		m_bInitializing = True
		m_oScriptValidation = oValidation
		m_oProject = oProject
		InitDateTypeCombobox()
		InitFieldGrid()
		FillFieldGrid()
		InitFormatterCombobox()
		' This forces the document event type before the combo index is set below, so the combo
		' shows it. The change is not counted in m_bModified.
		If m_bIsCebpm Then
			UltraGroupBox4.Visible = False
			UltraGroupBox2.Size = New System.Drawing.Size(384, 233)
			FieldGrid.Size = New System.Drawing.Size(276, 204)
			m_oScriptValidation.ScriptEventType = CscScriptValidationEventType.CscScriptValidationDocumentEvent
		End If
		cmbEventType.Items.Clear()
		cmbEventType.Items.Add(CscScriptValidationEventType.CscScriptValidationDocumentEvent, dlgMultiFieldScriptValidation_lng.DocumentValidation)
		cmbEventType.Items.Add(CscScriptValidationEventType.CscScriptValidationFolderEvent, dlgMultiFieldScriptValidation_lng.FolderValidation)
		' The event type's numeric value is used as the list position, so the order of the two Add
		' calls above must match those values.
		cmbEventType.SelectedIndex = m_oScriptValidation.ScriptEventType

		UpdateButtonState()
		UpdateScriptCode()
		m_bInitializing = False
		oParent.SetOwnerForm(Me)
		' Returns False for Cancel, and also for OK when nothing was changed.
		If Me.ShowDialog() = DialogResult.OK Then
			If m_bModified Then
				Return True
			Else
				Return False
			End If
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' The first entry has an empty string as its data value and means no formatter. btnValidate
	''' tests that value's length before it looks a formatter up by name. Each project formatter
	''' uses its name as both value and caption.
	''' </summary>
	Private Sub InitFormatterCombobox()
		uceFieldFormatter.Items.Clear()
		uceFieldFormatter.Items.Add("", dlgMultiFieldScriptValidation_lng.NoFormatter)
		uceFieldFormatter.SelectedIndex = 0
		Dim i As Integer
		For i = 0 To m_oProject.FieldFormatters.Count - 1
			Dim sFormatterName As String = m_oProject.FieldFormatters(i).Name
			uceFieldFormatter.Items.Add(sFormatterName, sFormatterName)
		Next
	End Sub

	''' <summary>
	''' The data values 0, 1 and 2 are the keys UpdateScriptCode switches on: text, date and amount.
	''' Text is preselected.
	''' </summary>
	Private Sub InitDateTypeCombobox()
		uceDataTypes.Items.Clear()
		uceDataTypes.Items.Add(0, dlgMultiFieldScriptValidation_lng.DataType_Text)
		uceDataTypes.Items.Add(1, dlgMultiFieldScriptValidation_lng.DataType_Date)
		uceDataTypes.Items.Add(2, dlgMultiFieldScriptValidation_lng.DataType_Amounts)
		uceDataTypes.SelectedItem = uceDataTypes.Items(0)
	End Sub

    ''' <summary>
    ''' Builds the "Fields" table with two string columns. Column 0 holds the field name and column
    ''' 1 the test value. Other methods read cells by these positions and the table by this name.
    ''' </summary>
    Private Sub InitFieldGrid()
        Dim ds As New DataSet
        ds = New DataSet
        ds.Tables.Add("Fields")
        Dim tAdd As DataColumnCollection = ds.Tables("Fields").Columns
        tAdd.Add(dlgMultiFieldScriptValidation_lng.FieldName, System.Type.GetType("System.String"), "").ReadOnly = False
        tAdd.Add(dlgMultiFieldScriptValidation_lng.TestValue, System.Type.GetType("System.String"), "").ReadOnly = False
        FieldGrid.DataSource = ds
    End Sub

    ''' <summary>
    ''' Adds one row per required field, in the validation's order, with only the name filled in.
    ''' That keeps row i matched to field i.
    ''' </summary>
    Private Sub FillFieldGrid()
        Dim sTemp As String
        Dim i As Integer
        Dim ds As DataSet
        ds = CType(FieldGrid.DataSource, DataSet)
        For i = 0 To m_oScriptValidation.FieldCount - 1
            sTemp = m_oScriptValidation.FieldName(i)
            Dim sRow(1) As String
            sRow(0) = sTemp
            ds.Tables("Fields").Rows.Add(sRow)
        Next
    End Sub


    ''' <summary>
    ''' Reversed comparison: it returns -1 when x is larger, so List.Sort with it orders descending.
    ''' For example, [1, 4, 2] becomes [4, 2, 1].
    ''' </summary>
    Private Function IntCompare(ByVal x As Integer, ByVal y As Integer) As Integer
        If x > y Then
            Return -1
        ElseIf x = y Then
            Return 0
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Opens the application's script window through the locator's application window, passing an
    ''' empty string.
    ''' </summary>
    Private Sub btnScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScript.Click
        Locator.modInfo.pApplicationWindow.ShowScriptWindow("")
    End Sub

    ''' <summary>
    ''' F1 on the form and the Help button both end in InternalShowHelp.
    ''' </summary>
    Private Sub dlgMultiFieldScriptValidation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            Me.InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(nCONTEXTID)
    End Sub

    ''' <summary>
    ''' Runs the validation against the grid's test values without any real document. Each row
    ''' becomes a fresh field whose text is the row's test value, optionally run through the chosen
    ''' formatter, and is added to the items under the row's name. The outcome is shown in
    ''' lblErrMessage.
    ''' </summary>
    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        Dim sErrorLabel As String = ""
        Dim bResult As Boolean
        Dim oValItems As Galtarix.Cascade.XDoc.CscXDocValidationItems
        Dim oFormatter As ICscFieldFormatter = Nothing

        ' This checks the validation's count rather than the grid's; the two are kept equal by the
        ' add and delete handlers.
        If m_oScriptValidation.FieldCount = 0 Then
            ' no fields defined...
            MsgBox(dlgMultiFieldScriptValidation_lng.WarningNoFields, MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End If

        ' The empty data value is the "no formatter" entry, so oFormatter stays Nothing.
        Dim sFormatterName As String = CType(uceFieldFormatter.SelectedItem.DataValue, String)
        If sFormatterName.Length > 0 Then
            oFormatter = m_oProject.FieldFormatters.Item(sFormatterName)
        End If

        Try
            oValItems = New Galtarix.Cascade.XDoc.CscXDocValidationItems
            ' The event type chooses the field class, the formatter method and the validation
            ' call, matching the two script signatures produced by the UpdateScriptCode variants.
            If m_oScriptValidation.ScriptEventType = CscScriptValidationEventType.CscScriptValidationDocumentEvent Then
                ' default case: validate XDoc fields
                Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument

                Dim nFieldIndex As Integer
                ' we're passing validation items to the validation method/script. The fields in the validation items
                ' collection need to have the correct names, and we're going to use the names specified in the grid
                Dim oField As Galtarix.Cascade.XDoc.CscXDocField
                For nFieldIndex = 0 To FieldGrid.Rows.Count - 1
                    oField = New Galtarix.Cascade.XDoc.CscXDocField

                    ' Column 1 is the test value. Column 0, the name, is used below as the item
                    ' key.
                    oField.Text = FieldGrid.Rows(nFieldIndex).Cells(1).Text

                    If Not oFormatter Is Nothing Then
                        ' format the validation input so it matches the expected format
                        oFormatter.FormatField(oField)
                    End If

                    oValItems.Add(oField, FieldGrid.Rows(nFieldIndex).Cells(0).Text)
                    ' store the value (in oField) in oValItems using the expected name (grid value, as specified by the script)
                Next

                ' sErrorLabel starts empty and is what the label shows when the result is False.
                bResult = m_oScriptValidation.ValidateMultipleFields(oValItems, oXDoc, sErrorLabel)
            Else
                ' used to validate XFolder fields
                Dim oXFolder As New Galtarix.Cascade.XDoc.CscXFolder

                Dim nFieldIndex As Integer
                ' we're passing validation items to the validation method/script. The fields in the validation items
                ' collection need to have the correct names, and we're going to use the names specified in the grid
                Dim oField As Galtarix.Cascade.XDoc.CscXFolderField
                For nFieldIndex = 0 To FieldGrid.Rows.Count - 1
                    oField = New Galtarix.Cascade.XDoc.CscXFolderField
                    oField.Text = FieldGrid.Rows(nFieldIndex).Cells(1).Text

                    If Not oFormatter Is Nothing Then
                        ' format the validation input so it matches the expected format
                        oFormatter.FormatFolderField(oField)
                    End If

                    oValItems.Add(oField, FieldGrid.Rows(nFieldIndex).Cells(0).Text)
                    ' store the value (in oField) in oValItems using the expected name (grid value, as specified by the script)
                Next
                bResult = m_oScriptValidation.ValidateMultipleFolderFields(oValItems, oXFolder, sErrorLabel)
            End If

            ' Two error providers share the label: errValid carries the success icon and
            ' errInvalid the failure icon. Setting one to an empty string clears its icon, so only
            ' one shows at a time.
            errValid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            errInvalid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            If bResult = True Then
                lblErrMessage.Text = dlgMultiFieldScriptValidation_lng.FieldValid
                errValid.SetError(lblErrMessage, dlgMultiFieldScriptValidation_lng.FieldValid)
                errInvalid.SetError(lblErrMessage, "")
            Else
                lblErrMessage.Text = sErrorLabel
                errValid.SetError(lblErrMessage, "")
                errInvalid.SetError(lblErrMessage, sErrorLabel)
            End If

        Catch ex As Exception

            ' Any failure in formatting, in the formatter lookup or in the validation is reported
            ' here, and the label keeps its previous result.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgBoxTitle)

        End Try
    End Sub

    ''' <summary>
    ''' Picks the first unused name made of the base name plus a counter starting at 1. For example,
    ''' with base1 and base2 already present, base3 is used. The name is added to the validation
    ''' first and then appended as the last grid row, so the indexes stay aligned.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim sRow(1) As String
        Dim sTemp As String

        Dim sBaseName As String = dlgMultiFieldScriptValidation_lng.BaseName
        Dim nSuffix As Integer = 0
        Dim bExists As Boolean = True
        Do
            nSuffix = nSuffix + 1
            sTemp = sBaseName & nSuffix.ToString
            If Not m_oScriptValidation.RequiredFieldExists(sTemp) Then
                bExists = False
            End If
        Loop While bExists

        m_oScriptValidation.AddRequiredFieldName(sTemp)

        Dim ds As DataSet
        ds = CType(FieldGrid.DataSource, DataSet)

        sRow(0) = sTemp
        sRow(1) = ""

        ds.Tables("Fields").Rows.Add(sRow)
        Dim nRow As Integer
        nRow = FieldGrid.Rows.Count - 1
        ' Activating the new row's name cell and entering edit mode lets the user rename it at
        ' once. The rename then goes through FieldGrid_BeforeExitEditMode.
        FieldGrid.Rows(nRow).Activate()
        FieldGrid.Rows(nRow).Cells(0).Activate()
        m_bModified = True
        UpdateButtonState()
        UpdateScriptCode()
        FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub

    ''' <summary>
    ''' Removes every selected row from both the validation and the grid, using the same index for
    ''' each. Indexes are handled from high to low so that earlier removals never shift rows still
    ''' waiting to be removed.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim nInfrIndex As Integer
        Dim nActiveIndex As Integer


        If FieldGrid.Selected.Rows.Count = 0 Then
            MsgBox(dlgMultiFieldScriptValidation_lng.MESSAGE_SelectARow, MsgBoxStyle.OkOnly, MsgBoxTitle)
            Exit Sub
        End If

        ' collect selected row entries
        Dim listSelectedRowIndexes As New List(Of Integer)

        For nInfrIndex = 0 To FieldGrid.Selected.Rows.Count - 1
            Dim nRowIndex As Integer = FieldGrid.Selected.Rows(nInfrIndex).Index
            listSelectedRowIndexes.Add(nRowIndex)
        Next

        ' sort from high to low
        listSelectedRowIndexes.Sort(AddressOf IntCompare)

        ' The last entry of the descending list is the lowest selected index. The row just above
        ' it, or row 0, becomes active afterwards; with rows 1 and 3 deleted, row 0 is activated.
        nActiveIndex = listSelectedRowIndexes.Item(listSelectedRowIndexes.Count - 1)

        For nInfrIndex = 0 To listSelectedRowIndexes.Count - 1
            m_oScriptValidation.RemoveRequiredFieldByIndex(listSelectedRowIndexes(nInfrIndex))
            FieldGrid.Rows(listSelectedRowIndexes(nInfrIndex)).Delete(False)
        Next

        ' activate new row
        If FieldGrid.Rows.Count > 0 Then
            FieldGrid.Rows(Math.Max(nActiveIndex - 1, 0)).Cells(0).Activate()
        End If
        m_bModified = True
        UpdateButtonState()
        UpdateScriptCode()
    End Sub

    ''' <summary>
    ''' Does nothing without an active row or when the row is already first.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        If FieldGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Dim nIndex As Integer
        nIndex = FieldGrid.ActiveRow.Index
        If nIndex = 0 Then
            Exit Sub
        End If
        InternalMove(nIndex, nIndex - 1)

        m_bModified = True
    End Sub

    ''' <summary>
    ''' Does nothing without an active row or when the row is already last.
    ''' </summary>
    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        If FieldGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Dim nIndex As Integer
        nIndex = FieldGrid.ActiveRow.Index
        If nIndex >= FieldGrid.Rows.Count - 1 Then
            Exit Sub
        End If
        InternalMove(nIndex, nIndex + 1)

        m_bModified = True
    End Sub

    ''' <summary>
    ''' Callers pass only neighbouring indexes, so swapping the two table rows gives the same order
    ''' as the move in the validation object. The selection then follows the moved row to NewIndex.
    ''' </summary>
    Private Sub InternalMove(ByVal OldIndex As Integer, ByVal NewIndex As Integer)
        m_oScriptValidation.MoveRequiredField(OldIndex, NewIndex)
        Dim nIndex As Integer
        Dim oTable As DataTable = CType(FieldGrid.DataSource, DataSet).Tables("Fields")
        ' Swaps both columns, 0 and 1, so the test value travels with its name. The bound matches
        ' the two columns created in InitFieldGrid.
        For nIndex = 0 To 1
            Dim sTemp As Object
            sTemp = oTable.Rows(OldIndex)(nIndex)
            oTable.Rows(OldIndex)(nIndex) = oTable.Rows(NewIndex)(nIndex)
            oTable.Rows(NewIndex)(nIndex) = sTemp
        Next nIndex
        FieldGrid.Rows(NewIndex).Selected = True
        FieldGrid.Rows(NewIndex).Activate()
        FieldGrid.Rows(OldIndex).Selected = False
        UpdateButtonState()
        UpdateScriptCode()
    End Sub

    ''' <summary>
    ''' Delete needs an active row; Up is off on the first row and Down is off on the last. For
    ''' example, with 3 rows and row 2 active, Delete and Up are on and Down is off.
    ''' </summary>
    Private Sub UpdateButtonState()
        Dim bEnableDelete As Boolean = False
        Dim bEnableMoveUp As Boolean = False
        Dim bEnableMoveDown As Boolean = False
        If (FieldGrid.Rows.Count <> 0) AndAlso (Not (FieldGrid.ActiveRow Is Nothing)) Then
            bEnableDelete = True
            If (FieldGrid.ActiveRow.Index > 0) Then
                bEnableMoveUp = True
            End If
            If (FieldGrid.ActiveRow.Index < FieldGrid.Rows.Count - 1) Then
                bEnableMoveDown = True
            End If
        End If
        btnDelete.Enabled = bEnableDelete
        btnMoveUp.Enabled = bEnableMoveUp
        btnMoveDown.Enabled = bEnableMoveDown
    End Sub

    ''' <summary>
    ''' Only the name column is checked. Cell Value still holds the stored name while Text holds the
    ''' edit, so a difference means a rename. Test value edits never reach the validation object.
    ''' </summary>
    Private Sub FieldGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles FieldGrid.BeforeExitEditMode
        ' A cancelled edit just leaves edit mode, without any rename check.
        If e.CancellingEditOperation Then
            FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            Exit Sub
        End If

        If FieldGrid.ActiveCell.Column.Index = 0 Then
            If FieldGrid.ActiveCell.Value.ToString <> FieldGrid.ActiveCell.Text Then
                ' field name has been changed
                Try
                    ' this will perform various checks on the entered field name
                    ' e.g. the field name must not already exist
                    m_oScriptValidation.ChangeRequiredField(FieldGrid.ActiveCell.Row.Index, FieldGrid.ActiveCell.Text)
                    m_bModified = True
                    UpdateScriptCode()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgBoxTitle)
                    ' If the validation rejects the name, cancelling keeps the cell in edit mode
                    ' with the rejected text, so grid and validation never disagree.
                    CType(e, CancelEventArgs).Cancel = True
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting the activated row makes btnDelete, which works on selected rows, act on the row
    ''' the user just moved to.
    ''' </summary>
    Private Sub FieldGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.AfterRowActivate
        UpdateButtonState()
        FieldGrid.ActiveRow.Selected = True
    End Sub

    ''' <summary>
    ''' Runs after every change to the fields, their order, their names, the data type or the event
    ''' type. A data value outside 0 to 2 leaves the text box unchanged.
    ''' </summary>
    Private Sub UpdateScriptCode()
        Select Case CInt(uceDataTypes.SelectedItem.DataValue)
            Case 0 : UpdateScriptCodeText()
            Case 1 : UpdateScriptCodeDate()
            Case 2 : UpdateScriptCodeAmount()
        End Select
    End Sub

    ''' <summary>
    ''' Generates a date sample: an o&lt;Name&gt; item variable per field, a DateFormatted check
    ''' that exits with an error, and a condition. With one field A the condition is "oA.DateValue
    ''' &lt; Date". With fields A, B and C it is "oA.DateValue &lt; oB.DateValue", because only the
    ''' first two fields are used. With no fields the condition stays empty.
    ''' </summary>
    Private Sub UpdateScriptCodeDate()
        Dim s1 As String
        Dim i As Integer
        Dim c As String
        Dim sFiledName As String
        Dim sCondition As String = ""

        If m_oScriptValidation.ScriptEventType = CscScriptValidationEventType.CscScriptValidationDocumentEvent Then
            s1 = String.Format("Private Sub {0}_Validate(ByVal ValItems As CASCADELib.CscXDocValidationItems, ByVal pXDoc As CASCADELib.CscXDocument, ByRef ErrDescription As String, ByRef ValidField As Boolean)", m_oScriptValidation.Name) & vbNewLine
        Else
            s1 = String.Format("Private Sub {0}_ValidateFolderFields(ByVal ValItems As CASCADELib.CscXDocValidationItems, ByVal pXFolder As CASCADELib.CscXFolder, ByRef ErrDescription As String, ByRef ValidField As Boolean)", m_oScriptValidation.Name) & vbNewLine
        End If

        For i = 0 To m_oScriptValidation.FieldCount - 1
            ' Field names are used verbatim inside generated identifiers, with the prefix "o".
            c = "o" & m_oScriptValidation.FieldName(i)
            s1 = s1 & vbTab & String.Format("Dim {0} As ICscXDocValidationItem", c) & vbNewLine
        Next i
        s1 = s1 & vbNewLine

        s1 = s1 & vbTab & "'you have to assign a date formatter for each field where you want to use the .DateValue property" & vbNewLine

        For i = 0 To m_oScriptValidation.FieldCount - 1
            sFiledName = m_oScriptValidation.FieldName(i)
            c = "o" & sFiledName
            s1 = s1 & vbTab & String.Format("set {0} = ValItems.Item(""{1}"")", c, sFiledName) & vbNewLine
            s1 = s1 & vbTab & "If " & c & ".DateFormatted = False Then" & vbNewLine
            s1 = s1 & vbTab & vbTab & "ValidField = False" & vbNewLine
            s1 = s1 & vbTab & vbTab & "ErrDescription = """ & sFiledName & " not formatted""" & vbNewLine
            s1 = s1 & vbTab & vbTab & "Exit Sub" & vbNewLine
            s1 = s1 & vbTab & "End If" & vbNewLine
            If i = 0 Then
                If m_oScriptValidation.FieldCount > 1 Then
                    sCondition = c & ".DateValue"
                Else
                    sCondition = c & ".DateValue < Date"
                End If
            ElseIf i = 1 Then
                sCondition = sCondition & " < " & c & ".DateValue"
            End If
        Next i

        s1 = s1 & vbNewLine
        s1 = s1 & vbTab & "' enter your own validation rule here" & vbNewLine
        s1 = s1 & vbTab & String.Format("If ({0}) Then", sCondition) & vbNewLine
        s1 = s1 & vbTab & vbTab & "ValidField = True" & vbNewLine
        s1 = s1 & vbTab & "Else" & vbNewLine
        s1 = s1 & vbTab & vbTab & "ValidField = False" & vbNewLine
        s1 = s1 & vbTab & vbTab & "ErrDescription = ""Describe the error here""" & vbNewLine
        s1 = s1 & vbTab & "End If" & vbNewLine
        s1 = s1 & "End Sub" & vbNewLine & vbNewLine
        txtScriptCode.Text = s1
    End Sub

    ''' <summary>
    ''' Generates an amount sample with DoubleFormatted checks. With one field A the condition is
    ''' "oA.DoubleValue &gt; 100.0". With fields A, B and C, all fields but the last are summed and
    ''' the last is subtracted: "abs(oA.DoubleValue + oB.DoubleValue - oC.DoubleValue) &lt; 0.01".
    ''' </summary>
    Private Sub UpdateScriptCodeAmount()
        Dim s1 As String
        Dim i As Integer
        Dim c As String
        Dim sFiledName As String
        Dim sCondition As String = ""

        If m_oScriptValidation.ScriptEventType = CscScriptValidationEventType.CscScriptValidationDocumentEvent Then
            s1 = String.Format("Private Sub {0}_Validate(ByVal ValItems As CASCADELib.CscXDocValidationItems, ByVal pXDoc As CASCADELib.CscXDocument, ByRef ErrDescription As String, ByRef ValidField As Boolean)", m_oScriptValidation.Name) & vbNewLine
        Else
            s1 = String.Format("Private Sub {0}_ValidateFolderFields(ByVal ValItems As CASCADELib.CscXDocValidationItems, ByVal pXFolder As CASCADELib.CscXFolder, ByRef ErrDescription As String, ByRef ValidField As Boolean)", m_oScriptValidation.Name) & vbNewLine
        End If

        For i = 0 To m_oScriptValidation.FieldCount - 1
            c = "o" & m_oScriptValidation.FieldName(i)
            s1 = s1 & vbTab & String.Format("Dim {0} As ICscXDocValidationItem", c) & vbNewLine
        Next i
        s1 = s1 & vbNewLine

        s1 = s1 & vbTab & "'you have to assign an amount formatter for each field where you want to use the .DoubleValue property" & vbNewLine

        For i = 0 To m_oScriptValidation.FieldCount - 1
            sFiledName = m_oScriptValidation.FieldName(i)
            c = "o" & sFiledName
            s1 = s1 & vbTab & String.Format("set {0} = ValItems.Item(""{1}"")", c, sFiledName) & vbNewLine
            s1 = s1 & vbTab & "If " & c & ".DoubleFormatted = False Then" & vbNewLine
            s1 = s1 & vbTab & vbTab & "ValidField = False" & vbNewLine
            s1 = s1 & vbTab & vbTab & "ErrDescription = """ & sFiledName & " not formatted""" & vbNewLine
            s1 = s1 & vbTab & vbTab & "Exit Sub" & vbNewLine
            s1 = s1 & vbTab & "End If" & vbNewLine
            If i = 0 Then
                If m_oScriptValidation.FieldCount > 1 Then
                    sCondition = "abs(" & c & ".DoubleValue"
                Else
                    sCondition = c & ".DoubleValue > 100.0"
                End If
            ElseIf i = m_oScriptValidation.FieldCount - 1 Then
                sCondition = sCondition & " - " & c & ".DoubleValue) < 0.01"
            Else
                sCondition = sCondition & " + " & c & ".DoubleValue"
            End If
        Next i

        s1 = s1 & vbNewLine
        s1 = s1 & vbTab & "' enter your own validation rule here" & vbNewLine
        ' The rounding hint only fits the abs form, which is produced only with more than one
        ' field.
        If m_oScriptValidation.FieldCount > 1 Then
            s1 = s1 & vbTab & "' Due to rounding of floating point numbers, it is recommended to compare double numbers as follows," & vbNewLine
            s1 = s1 & vbTab & "' using e.g. ""abs(a + b - c) < 0.01"" instead of ""a + b = c""" & vbNewLine
        End If
        s1 = s1 & vbTab & String.Format("If ({0}) Then", sCondition) & vbNewLine
        s1 = s1 & vbTab & vbTab & "ValidField = True" & vbNewLine
        s1 = s1 & vbTab & "Else" & vbNewLine
        s1 = s1 & vbTab & vbTab & "ValidField = False" & vbNewLine
        s1 = s1 & vbTab & vbTab & "ErrDescription = ""Describe the error here""" & vbNewLine
        s1 = s1 & vbTab & "End If" & vbNewLine
        s1 = s1 & "End Sub" & vbNewLine & vbNewLine
        txtScriptCode.Text = s1
    End Sub

    ''' <summary>
    ''' Generates a text sample reading each item's Text into a str&lt;Name&gt; variable, with no
    ''' formatting check. One field A gives Left(strA, 3) = "XYZ". Fields A, B and C give "strA +
    ''' strB = strC", the joined leading fields compared with the last; two fields give "strA =
    ''' strB".
    ''' </summary>
    Private Sub UpdateScriptCodeText()
        Dim s1 As String
        Dim i As Integer
        Dim c As String
        Dim sFiledName As String
        Dim sCondition As String = ""

        If m_oScriptValidation.ScriptEventType = CscScriptValidationEventType.CscScriptValidationDocumentEvent Then
            s1 = String.Format("Private Sub {0}_Validate(ByVal ValItems As CASCADELib.CscXDocValidationItems, ByVal pXDoc As CASCADELib.CscXDocument, ByRef ErrDescription As String, ByRef ValidField As Boolean)", m_oScriptValidation.Name) & vbNewLine
        Else
            s1 = String.Format("Private Sub {0}_ValidateFolderFields(ByVal ValItems As CASCADELib.CscXDocValidationItems, ByVal pXFolder As CASCADELib.CscXFolder, ByRef ErrDescription As String, ByRef ValidField As Boolean)", m_oScriptValidation.Name) & vbNewLine
        End If

        For i = 0 To m_oScriptValidation.FieldCount - 1
            c = "str" & m_oScriptValidation.FieldName(i)
            s1 = s1 & vbTab & String.Format("Dim {0} As String", c) & vbNewLine
        Next i
        s1 = s1 & vbNewLine

        For i = 0 To m_oScriptValidation.FieldCount - 1
            sFiledName = m_oScriptValidation.FieldName(i)
            c = "str" & sFiledName
            s1 = s1 & vbTab & String.Format("{0} = ValItems.Item(""{1}"").Text", c, sFiledName) & vbNewLine
            If i = 0 Then
                If m_oScriptValidation.FieldCount > 1 Then
                    sCondition = c
                Else
                    sCondition = "Left(" & c & ", 3) = ""XYZ"""
                End If
            ElseIf i = m_oScriptValidation.FieldCount - 1 Then
                sCondition = sCondition & " = " & c
            Else
                sCondition = sCondition & " + " & c
            End If
        Next i

        s1 = s1 & vbNewLine
        s1 = s1 & vbTab & "' enter your own validation rule here" & vbNewLine
        s1 = s1 & vbTab & String.Format("If ({0}) Then", sCondition) & vbNewLine
        s1 = s1 & vbTab & vbTab & "ValidField = True" & vbNewLine
        s1 = s1 & vbTab & "Else" & vbNewLine
        s1 = s1 & vbTab & vbTab & "ValidField = False" & vbNewLine
        s1 = s1 & vbTab & vbTab & "ErrDescription = ""Describe the error here""" & vbNewLine
        s1 = s1 & vbTab & "End If" & vbNewLine
        s1 = s1 & "End Sub" & vbNewLine & vbNewLine
        txtScriptCode.Text = s1
    End Sub

    ''' <summary>
    ''' Reapplies the grid's styling so it follows the new system colors.
    ''' </summary>
    Private Sub dlgMultiFieldScriptValidation_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        RefreshUltraWinGrid(FieldGrid)
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        txtScriptCode.SelectAll()
    End Sub

    ''' <summary>
    ''' Copies only the selected text, so the whole script needs Select All first. True keeps the
    ''' data on the clipboard after the application exits.
    ''' </summary>
    Private Sub btnCopyToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClipboard.Click
        Clipboard.SetDataObject(txtScriptCode.SelectedText, True)
    End Sub

    ''' <summary>
    ''' Enter ends edit mode, which runs the rename check in FieldGrid_BeforeExitEditMode.
    ''' </summary>
    Private Sub FieldGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FieldGrid.KeyPress
        If Not FieldGrid.ActiveCell Is Nothing Then
            If e.KeyChar = ChrW(Keys.Enter) Then
                FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only warns when no field is defined. Nothing here changes the dialog result.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If m_oScriptValidation.FieldCount = 0 Then
            ' at least one field must have been defined
            MsgBox(dlgMultiFieldScriptValidation_lng.WarningNoFields, MsgBoxStyle.Exclamation, MsgBoxTitle)
        End If
    End Sub

    ''' <summary>
    ''' The data type only affects the generated sample and is not stored on the validation object,
    ''' so m_bModified is left as it is.
    ''' </summary>
    Private Sub uceDataTypes_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceDataTypes.SelectionChangeCommitted
        UpdateScriptCode()
    End Sub


	''' <summary>
	''' A user-committed change writes the event type and marks the dialog modified, because it
	''' switches the script signature and the validation call used.
	''' </summary>
	Private Sub cmbEventType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEventType.SelectionChangeCommitted
		If Not m_bInitializing Then
			m_oScriptValidation.ScriptEventType = CType(cmbEventType.SelectedItem.DataValue, CscScriptValidationEventType)
			m_bModified = True
			UpdateScriptCode()
		End If
	End Sub

	''' <summary>
	''' Also fires on changes made in code. It stores the event type and regenerates the script, but
	''' leaves m_bModified alone; that flag is set only in the committed handler above.
	''' </summary>
	Private Sub cmbEventType_SelectionChanged(sender As Object, e As System.EventArgs) Handles cmbEventType.SelectionChanged
		If Not m_bInitializing Then
			m_oScriptValidation.ScriptEventType = CType(cmbEventType.SelectedItem.DataValue, CscScriptValidationEventType)
			UpdateScriptCode()
		End If
	End Sub
End Class
