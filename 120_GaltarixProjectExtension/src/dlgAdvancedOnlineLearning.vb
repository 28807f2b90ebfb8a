' Edits a project's online-learning options and its list of problem-report comments, and tracks
' through _isModified whether the user changed anything. Each comment lives in two parallel places
' at the same index: a row (1-based position, display text) in UltraDataSource1, and a
' CscLocalizations entry in _commentsList. Add, delete, move and cell edits update both, so a grid
' row index always addresses its own localization. Pressing OK empties the project's
' OLProblemComments and rebuilds it from _commentsList in grid order. The constructor fills texts,
' key mappings and grid first; ShowDialog then clears the flag before the form appears.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDataSource
Imports Galtarix.Cascade.Project
Imports System.ComponentModel

Public Class dlgAdvancedOnlineLearning
    ''' <summary>
    ''' Read after the dialog closes; it is False after Cancel even if controls were changed,
    ''' because btnCancel_Click clears the flag.
    ''' </summary>
    Public ReadOnly Property ProjectModified As Boolean
        Get
            Return _isModified
        End Get
    End Property

    ''' <summary>
    ''' Hides the base ShowDialog so that any flag set before the form is shown, including during
    ''' construction, is discarded.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        _isModified = False
        Return MyBase.ShowDialog()
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        _isModified = False
    End Sub

    Private Shared Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' F1 and the Help button both open help with the fixed HELP_CONTEXT_ID.
    ''' </summary>
    Private Shared Sub dlgAdvancedOnlineLearning_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

#Region "Private members"
    Private _isModified As Boolean = False
    ReadOnly _project As CscProject
    Private Const HELP_CONTEXT_ID As Integer = 3101
    ''' <summary>
    ''' One entry per grid row, kept in the same order as UltraDataSource1; filled from the
    ''' project's comments by LoadGridData and written back only by btnOK_Click.
    ''' </summary>
    Private ReadOnly _commentsList As List(Of CscLocalizations) = New List(Of CscLocalizations)
    ''' <summary>
    ''' Together with the next flag, this selects the separation or classification wording in
    ''' SetDynamicText and decides whether the dynamic-classifier warning can appear.
    ''' </summary>
    Private ReadOnly _useDocumentSeparation As Boolean
    Private ReadOnly _separationOnlineLearningFeatureAvailable As Boolean
#End Region

#Region "Controls events handler Parameters Dialog"

    ''' <summary>
    ''' Setting changes only mark the dialog as modified; the checkboxes that own a settings group
    ''' also enable or disable that group.
    ''' </summary>
    Private Sub chkEnableExtractionOnlineLearningInServer_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableExtractionOnlineLearningInServer.CheckedChanged
        _isModified = True
    End Sub

    Private Sub cmbGroup_ValueChanged(sender As Object, e As EventArgs) Handles cmbGroup.ValueChanged
        _isModified = True
    End Sub

    Private Sub nudMaxDocCount_ValueChanged(sender As Object, e As EventArgs) Handles nudMaxDocCount.ValueChanged
        _isModified = True
    End Sub

    Private Sub nudClsMaxDocCount_ValueChanged(sender As Object, e As EventArgs) Handles nudClsMaxDocCount.ValueChanged
        _isModified = True
    End Sub

    Private Sub nudCollectedDocuments_ValueChanged(sender As Object, e As EventArgs) Handles nudCollectedDocuments.ValueChanged
        _isModified = True
    End Sub

    Private Sub chkEnableProblemReporting_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableProblemReporting.CheckedChanged
        groupBoxProblemReportingSettings.Enabled = chkEnableProblemReporting.Checked
        _isModified = True
    End Sub

    Private Sub chkEnableExtractionOnlineLearning_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableExtractionOnlineLearning.CheckedChanged
        groupBoxExtractionOnlineLearningSettings.Enabled = chkEnableExtractionOnlineLearning.Checked
        _isModified = True
    End Sub

    Private Sub chkAutomaticTrainingAfterValidation_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutomaticTrainingAfterValidation.CheckedChanged
        _isModified = True
    End Sub

    ''' <summary>
    ''' A new row is refused while any row has empty text, so at most one blank comment exists. With
    ''' 3 rows, the new row gets position 4; index Count - 1 (3) is that row, and its text cell
    ''' enters edit mode at once.
    ''' </summary>
    Private Sub btnAddNewComment_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If Not IsThereEmptyRow() Then
            Dim newRow() As Object = {UltraDataSource1.Rows.Count + 1, String.Empty}
            UltraDataSource1.Rows.Add(newRow)
            gridComments.Rows(UltraDataSource1.Rows.Count - 1).Cells(1).Activate()
            gridComments.PerformAction(UltraGridAction.EnterEditMode)
            _isModified = True

            'Add Localization object at the end of the list
            _commentsList.Add(New CscLocalizations())
            EnableDisableButtons()
        End If
    End Sub

    ''' <summary>
    ''' Needs an active row; when rows are selected, every selected row is deleted, otherwise only
    ''' the active row.
    ''' </summary>
    Private Sub btnDeleteComment_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If (gridComments.ActiveRow Is Nothing) Then
            Return
        End If

        If gridComments.Rows.Count = 0 Then
            Return
        End If

        'Delete multiple rows
        If gridComments.Selected.Rows.Count > 0 Then
        ' The first selected row is removed each pass until none remain. Its localization is
        ' removed first, while the grid row still reports its index; after the data row is gone
        ' that index is no longer available.
        While gridComments.Selected.Rows.Count > 0

            ' Delete Localization from the existing list
            _commentsList.RemoveAt(gridComments.Selected.Rows(0).Index)

            UltraDataSource1.Rows.Remove(CType(gridComments.Selected.Rows(0).ListObject, UltraDataRow))

        End While

        'Delete single row
        ElseIf Not gridComments.ActiveRow Is Nothing Then
            _commentsList.RemoveAt(gridComments.ActiveRow.Index)

            UltraDataSource1.Rows.Remove(CType(gridComments.ActiveRow.ListObject, UltraDataRow))
        End If
        _isModified = True

        'Update Indexes each time when a row is removed
        For i = 0 To UltraDataSource1.Rows.Count - 1
            UltraDataSource1.Rows(i)(0) = i + 1
        Next
        EnableDisableButtons()
    End Sub

    ''' <summary>
    ''' Edit and Remove need at least one row. Move buttons need more than one row and an active
    ''' row. The first row can only move down and the last only up: with 3 rows and active index 2,
    ''' 2 + 1 = 3 equals the count, so only Move Up is enabled.
    ''' </summary>
    Private Sub EnableDisableButtons()
        If UltraDataSource1.Rows.Count = 0 Then
            'Disable edit, remove and move buttons
            btnEdit.Enabled = False
            btnRemove.Enabled = False
            btnMoveDown.Enabled = False
            btnMoveUp.Enabled = False
        Else
            btnEdit.Enabled = True
            btnRemove.Enabled = True
        End If

        If UltraDataSource1.Rows.Count > 1 And (Not gridComments.ActiveRow Is Nothing) Then
            If gridComments.ActiveRow.Index = 0 Then
                btnMoveUp.Enabled = False
                btnMoveDown.Enabled = True
            ElseIf (gridComments.ActiveRow.Index + 1) = gridComments.Rows.Count Then
                btnMoveUp.Enabled = True
                btnMoveDown.Enabled = False
            Else
                btnMoveDown.Enabled = True
                btnMoveUp.Enabled = True
            End If

        Else
            btnMoveDown.Enabled = False
            btnMoveUp.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Compares the text column of each row with String.Empty; an empty grid returns False.
    ''' </summary>
    Private Function IsThereEmptyRow() As Boolean
        For i = 0 To UltraDataSource1.Rows.Count - 1
            If UltraDataSource1.Rows(i).Item(1).ToString = String.Empty Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub UltraDataSource1_RowEndEdit(sender As Object, e As Infragistics.Win.UltraWinDataSource.RowEndEditEventArgs) Handles UltraDataSource1.RowEndEdit
        _isModified = True
    End Sub

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Fields must be set before SetDynamicText and the warning check, which read the two flags,
    ''' and before LoadGridData, which reads _project. The group boxes start out matching their
    ''' checkboxes.
    ''' </summary>
    Public Sub New(project As CscProject, useDocumentSeparation As Boolean, separationOnlineLearningFeatureAvailable As Boolean)
        InitializeComponent()
        _project = project
        _useDocumentSeparation = useDocumentSeparation
        _separationOnlineLearningFeatureAvailable = separationOnlineLearningFeatureAvailable
        groupBoxProblemReportingSettings.Enabled = chkEnableProblemReporting.Checked
        groupBoxExtractionOnlineLearningSettings.Enabled = chkEnableExtractionOnlineLearning.Checked
        groupBoxClassificationOnlineLearningSettings.Enabled = chkEnableClassificationOnlineLearning.Checked
        SetDynamicText()
        MakeEnterActLikeTab(gridComments)
        LoadGridData()
        CheckClassificationOnlineLearningIsActiveInServer()
        CheckMinimumCollectedDocuments()
    End Sub
#End Region

    ''' <summary>
    ''' Both flags true selects the separation wording; any other combination selects the
    ''' classification wording. The chosen phrase fills the {0} of each resource template.
    ''' </summary>
    Private Sub SetDynamicText()
        Dim resTextTemplate = dlgAdvancedOnlineLearning_lng.UseClassificationOnlineLearningText
        Dim resClassificationOnlineLearning As String
        If _useDocumentSeparation AndAlso _separationOnlineLearningFeatureAvailable Then
            resClassificationOnlineLearning = dlgAdvancedOnlineLearning_lng.DocumentSeparationClassificationOnlineLearningText
        Else
            resClassificationOnlineLearning = dlgAdvancedOnlineLearning_lng.ClassificationOnlineLearningText
        End If
        chkEnableClassificationOnlineLearning.Text = String.Format(resTextTemplate, resClassificationOnlineLearning)
        resTextTemplate = dlgAdvancedOnlineLearning_lng.ClassificationOnlineLearningSettingsText
        groupBoxClassificationOnlineLearningSettings.Text = String.Format(resTextTemplate, resClassificationOnlineLearning)
        resTextTemplate = dlgAdvancedOnlineLearning_lng.UseDynamicClassifiersDuringClassificationOnlineLearningText

        Dim resDynamicClassifiers As String
        If _useDocumentSeparation AndAlso _separationOnlineLearningFeatureAvailable Then
            resDynamicClassifiers = dlgAdvancedOnlineLearning_lng.DynamicClassifiersDuringClassificationOLSeparationText
        Else
            resDynamicClassifiers = dlgAdvancedOnlineLearning_lng.DynamicClassifiersDuringClassificationOLClassificationText
        End If

        chkEnableDynamicClassifiers.Text = String.Format(resTextTemplate, resDynamicClassifiers)
    End Sub

    ''' <summary>
    ''' The warning appears only when classification online learning and dynamic classifiers are
    ''' both checked, document separation is used, and the separation feature is not available.
    ''' Because And binds tighter than AndAlso, the last two conditions form one term. Otherwise
    ''' every error on the provider is cleared.
    ''' </summary>
    Private Sub CheckClassificationOnlineLearningIsActiveInServer()
        If chkEnableClassificationOnlineLearning.Checked _
                AndAlso chkEnableDynamicClassifiers.Checked _
                AndAlso _useDocumentSeparation And Not _separationOnlineLearningFeatureAvailable Then
            DynamicClassifiersWarningProvider.SetError(chkEnableDynamicClassifiers, dlgAdvancedOnlineLearning_lng.Warning_DynamicClassifiersCombinedWithDocumentSeparation)
        Else
            DynamicClassifiersWarningProvider.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The collected-documents label and number box are usable only while dynamic classifiers are
    ''' checked.
    ''' </summary>
    Private Sub CheckMinimumCollectedDocuments()
        lblCollectedDocuments.Enabled = chkEnableDynamicClassifiers.Checked
        nudCollectedDocuments.Enabled = chkEnableDynamicClassifiers.Checked
    End Sub

    ''' <summary>
    ''' Each project comment i becomes row (i + 1, DisplayText), with the button column always
    ''' shown, and _commentsList receives that comment's GetClone result in the same order.
    ''' </summary>
    Private Sub LoadGridData()
        UltraDataSource1.Rows.Clear()

        For i As Integer = 0 To _project.OLProblemComments.Count - 1
            Dim newRow() As Object = {i + 1, _project.OLProblemComments.ItemByIndex(i).DisplayText}
            UltraDataSource1.Rows.Add(newRow)
            gridComments.DisplayLayout.Bands(0).Columns(2).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            _commentsList.Add(_project.OLProblemComments.ItemByIndex(i).Localizations.GetClone())
        Next

        EnableDisableButtons()
    End Sub

    ''' <summary>
    ''' Opens the localization editor on the _commentsList entry at the clicked row's index. The
    ''' help handler is attached only while that dialog runs, and the dialog is then disposed.
    ''' </summary>
    Private Sub gridComments_ClickCellButton(sender As Object, e As CellEventArgs) _
        Handles gridComments.ClickCellButton

        Dim strMsg As String = String.Format(dlgAdvancedOnlineLearning_lng.TranslationForCommentProblem)
        Dim title As String = dlgAdvancedOnlineLearning_lng.TranslationForCommentProblem
        Dim dlgLocalizations As New dlgLocalizations()
        AddHandler dlgLocalizations.ShowHelp, AddressOf Galtarix.ProjectExtension.ShowHelp
        dlgLocalizations.Start(Me, _project, _commentsList(e.Cell.Row.Index), MsgBoxTitle, strMsg, title)
        RemoveHandler dlgLocalizations.ShowHelp, AddressOf Galtarix.ProjectExtension.ShowHelp
        dlgLocalizations.Dispose()
    End Sub

    ''' <summary>
    ''' Acts only when no cell is already being edited. It prefers the first selected row, falls
    ''' back to the active row, and opens the text column for editing.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If (gridComments.ActiveCell Is Nothing) OrElse (Not gridComments.ActiveCell.IsInEditMode) Then
            If gridComments.Selected.Rows.Count > 0 Then
                gridComments.Selected.Rows(0).Cells(1).Activate()
            ElseIf Not gridComments.ActiveRow Is Nothing Then
                gridComments.ActiveRow.Cells(1).Activate()
            End If
            gridComments.PerformAction(UltraGridAction.EnterEditMode)
        End If
    End Sub

    ''' <summary>
    ''' Writes the edited text into the Default string of the localization at the same index, which
    ''' btnOK_Click then stores in the project.
    ''' </summary>
    Private Sub gridComments_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles gridComments.AfterCellUpdate
        '_commentsList contains the same number of items that datasource and is managed in the same way.
        _commentsList(e.Cell.Row.Index).Default = e.Cell.Value.ToString()
    End Sub
    ''' <summary>
    ''' Removes index 0 until the collection is empty, then adds one new comment per _commentsList
    ''' entry. The project's comment order therefore follows the grid, and an empty list leaves the
    ''' project with no comments.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        While _project.OLProblemComments.Count > 0
            _project.OLProblemComments.RemoveByIndex(0)
        End While

        For Each commentLocalization As CscLocalizations In _commentsList
            Dim comment As CscOLProblemComment = New CscOLProblemComment()
            comment.SetLocalizations(commentLocalization)
            _project.OLProblemComments.Add(comment)
        Next

    End Sub

    ''' <summary>
    ''' Keeps the cell in edit mode while its text is empty, so a newly added comment cannot be left
    ''' blank by leaving the cell.
    ''' </summary>
    Private Sub gridComments_BeforeExitEditMode(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles gridComments.BeforeExitEditMode
        If gridComments.ActiveCell.Text = String.Empty Then
            DirectCast(e, CancelEventArgs).Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Each Tab mapping is copied for Enter with the same action, states and modifier-key rules, so
    ''' Enter moves through the grid the way Tab does.
    ''' </summary>
    Private Shared Sub MakeEnterActLikeTab(ByVal grid As UltraGrid)
        For Each cur As GridKeyActionMapping In grid.KeyActionMappings
            If cur.KeyCode = Keys.Tab Then
                Dim newMapping As New GridKeyActionMapping(Keys.Enter, cur.ActionCode, cur.StateDisallowed, cur.StateRequired, cur.SpecialKeysDisallowed, cur.SpecialKeysRequired)
                grid.KeyActionMappings.Add(newMapping)
            End If
        Next
    End Sub

    Private Sub chkAllowCustomComment_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowCustomComment.CheckedChanged
        _isModified = True
    End Sub

    ''' <summary>
    ''' EnableDisableButtons disables Move Up on the first row, so currentIndex - 1 stays at 0 or
    ''' above while the button is enabled.
    ''' </summary>
    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        Dim currentIndex As Integer = gridComments.ActiveRow.Index
        SwapRows(currentIndex, currentIndex - 1)
    End Sub

    ''' <summary>
    ''' Move Down is disabled on the last row, so currentIndex + 1 stays inside the grid.
    ''' </summary>
    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        Dim currentIndex As Integer = gridComments.ActiveRow.Index
        SwapRows(currentIndex, currentIndex + 1)
    End Sub

    Private Sub gridComments_AfterRowActivate(sender As Object, e As EventArgs) Handles gridComments.AfterRowActivate
        EnableDisableButtons()
    End Sub

    ''' <summary>
    ''' Moves the row at fromIndex to the adjacent toIndex. Moving up from 2 to 1 in A,B,C builds
    ''' {2, C}, removes C to leave A,B, and inserts it at 1 to give A,C,B. B, now at index 2, is
    ''' renumbered to 3. Only the one shifted neighbour is renumbered, so the indexes must be
    ''' adjacent.
    ''' </summary>
    Private Sub SwapRows(ByVal fromIndex As Integer, ByVal toIndex As Integer)
        Dim secondRow() As Object = {toIndex + 1, UltraDataSource1.Rows(fromIndex)(1)}
        UltraDataSource1.Rows.RemoveAt(fromIndex)
        UltraDataSource1.Rows.Insert(toIndex, secondRow)
        UltraDataSource1.Rows(fromIndex)(0) = fromIndex + 1
        'Change list of local/default strings
        Dim comment As CscLocalizations = _commentsList(fromIndex)
        _commentsList.RemoveAt(fromIndex)
        _commentsList.Insert(toIndex, comment)

        ' Activating the moved row raises AfterRowActivate, which updates the move buttons for its
        ' new position.
        gridComments.ActiveRow = gridComments.Rows(toIndex)
    End Sub

    Private Sub ChkEnableClassificationOnlineLearning_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkEnableClassificationOnlineLearning.CheckedChanged

        groupBoxClassificationOnlineLearningSettings.Enabled = chkEnableClassificationOnlineLearning.Checked
        CheckClassificationOnlineLearningIsActiveInServer()
        _isModified = True
    End Sub

    ''' <summary>
    ''' Rechecks the warning and the collected-documents controls, both of which depend on this
    ''' checkbox.
    ''' </summary>
    Private Sub chkEnableDynamicClassifiers_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkEnableDynamicClassifiers.CheckedChanged
        _isModified = True
        CheckClassificationOnlineLearningIsActiveInServer()
        CheckMinimumCollectedDocuments()
    End Sub
End Class
