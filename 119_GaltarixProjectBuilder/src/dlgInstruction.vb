' A modal dialog that edits one CscInstruction: its list of phrases, each with a not-flag, a
' relevance limited to -100..100, and an exact-search option. DisplayInstruction loads the
' instruction into the controls while m_bDuringInit is set, so the change handlers ignore the
' loading, then clears m_bModified and shows the form. The editing handlers set m_bModified. The
' OK button only raises m_bOKPressed; FormClosing then calls ApplyProperties, which writes the
' controls back, or keeps the dialog open when every phrase is blank. Nothing is written to the
' instruction on any other path, so a cancelled dialog leaves it untouched.
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Cascade.AFC
Imports System.ComponentModel
Imports Galtarix.Shared

Public Class dlgInstruction

    ''' <summary>
    ''' Suppresses the change handlers while controls are filled by code. It is set from
    ''' construction, during DisplayInstruction and again on Closing, and cleared only just before
    ''' ShowDialog.
    ''' </summary>
    Private m_bDuringInit As Boolean
    Private m_Instruction As Galtarix.Cascade.AFC.CscInstruction
    'PDTS No.528:Catch message for empty instruction change dlgInstruction -start
    Private m_bModified As Boolean
    ''' <summary>
    ''' Raised around programmatic writes to the slider, text box and check box, so their handlers
    ''' neither mirror the value back nor mark the instruction modified.
    ''' </summary>
    Private m_bAutomaticChanges As Boolean = False
    ''' <summary>
    ''' Set by the OK button and read in FormClosing. It is reset when validation fails, so a later
    ''' close by another route does not apply the edits.
    ''' </summary>
    Private m_bOKPressed As Boolean = False


    ''' <summary>
    ''' Clipboard format id passed to GetData when reading dropped text.
    ''' </summary>
    Private Const vbCFText As Integer = 1
    ''' <summary>
    ''' Context id handed to the shared help routine by both the Help button and F1.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 15
    'PDTS No.528:Catch message for empty instruction change dlgInstruction -end

    Public Sub New()
        MyBase.New()
        ' Raised before InitializeComponent so that events fired by designer-set initial values
        ' are ignored.
        m_bDuringInit = True
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        InitInstructionControls()
    End Sub
    ''' <summary>
    ''' Returns m_bModified only when ShowDialog yields OK. It can be True even if the final values
    ''' equal the originals, since any user edit sets the flag. bCancel is True for every other
    ''' dialog result.
    ''' </summary>
    Public Function DisplayInstruction(ByVal Instruction As Galtarix.Cascade.AFC.CscInstruction, ByRef bCancel As Boolean) As Boolean
        'PDTS No.528:Catch message for empty instruction change dlgInstruction -start
        m_bDuringInit = True
        m_bOKPressed = False
        'PDTS No.528:Catch message for empty instruction change dlgInstruction -end
        m_Instruction = Instruction
        ' Clamped before it reaches the slider. For example, relevance 150 sets the slider to 100;
        ' the text first shows 150, and DisplayProperties then overwrites it with 100.
        Me.sldRelevance.Value = Math.Max(-100, Math.Min(100, Instruction.Relevance))
        Me.txtRelevance.Text = CStr(Instruction.Relevance)
        DisplayProperties()
        'PDTS No.528:Catch message for empty instruction change dlgInstruction -start
        m_bModified = False 'PDTS No.528 & No.710
        m_bDuringInit = False
        If (Me.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
            bCancel = False
            Return m_bModified
        Else
            bCancel = True
            Return False
        End If
        'PDTS No.528:Catch message for empty instruction change dlgInstruction -end
    End Function
    ''' <summary>
    ''' Copies relevance, clamped the same way, and the exact-search flag into the controls under
    ''' m_bAutomaticChanges, then rebuilds the phrase grid.
    ''' </summary>
    Private Sub DisplayProperties()
        Dim nRelevance As Integer

        nRelevance = m_Instruction.Relevance
        If nRelevance < -100 Then nRelevance = -100
        If nRelevance > 100 Then nRelevance = 100
        m_bAutomaticChanges = True
        ' synchronize between sldRelevance and txtRelevance
        Me.sldRelevance.Value = nRelevance
        Me.txtRelevance.Text = CStr(nRelevance)

        Me.chkSearchExact.Checked = m_Instruction.SearchExact
        m_bAutomaticChanges = False

        DisplayPhrases()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the instruction's phrases. Because the grid is cleared first, row i
    ''' matches phrase i. ItemData holds 1 for a negated phrase and 0 otherwise; ApplyProperties and
    ''' the not-flag button read this convention.
    ''' </summary>
    Private Sub DisplayPhrases()

        Dim i As Integer

        'Add Phrases to TreeGrid

        MpsPhrases.Clear()

        For i = 0 To m_Instruction.Phrases.Count - 1
            Me.MpsPhrases.AddItem(m_Instruction.Phrases(i).Phrase)
            If m_Instruction.Phrases(i).NotFlag Then
                Me.MpsPhrases.ItemData(i) = 1
                Me.MpsPhrases.CellPicture(i, 0) = picNotFlag.Image
            Else
                Me.MpsPhrases.ItemData(i) = 0
            End If
        Next i

        ' Sizes the column, and the horizontal scroll extent, to the widest phrase, including its
        ' not-flag picture.
        Me.MpsPhrases.MakeColumnOptimal(0)
        Me.MpsPhrases.HorizontalExtent = Me.MpsPhrases.CalcOptimalColumnWidth(0)


    End Sub

    ''' <summary>
    ''' Uses two passes over the grid. The first only checks for a non-blank phrase, so a rejected
    ''' instruction is never cleared. The second rebuilds the phrase list and skips blank rows. For
    ''' example, rows "abc", "  " and "" produce the single phrase "abc", stored untrimmed.
    ''' </summary>
    Private Function ApplyProperties() As Boolean
        Dim i As Integer
        Dim nCount As Integer
        Dim sPhrase As String
        Dim bEmpty As Boolean = True
        Dim cscPhrase As Galtarix.Cascade.AFC.CscInstructionPhrase

        'PDTS No.528:Catch message for empty instruction change dlgInstruction -start
        nCount = Me.MpsPhrases.ListCount

        ' check if instruction is empty
        For i = 0 To nCount - 1
            sPhrase = Me.MpsPhrases.CellText(i, 0)
            If Len(Trim(sPhrase)) > 0 Then
                bEmpty = False
            End If
        Next i
        ' Every row is empty or whitespace, or the grid has no rows. The user is warned, and False
        ' makes FormClosing cancel the close.
        If bEmpty Then
            'PDTS No.710:dlgInstruction : empty instruction is not detected if Phrase is empty -start
            MessageBox.Show(dlgInstruction_lng.EmptyInstruction, modMain.m_IOEM.MsgBoxTitle)
            Return False

            'PDTS No.710:dlgInstruction : empty instruction is not detected if Phrase is empty -end
        End If
        'PDTS No.528:Catch message for empty instruction change dlgInstruction -end
        m_Instruction.Phrases.Clear()


        For i = 0 To nCount - 1
            sPhrase = Me.MpsPhrases.CellText(i, 0)
            If Len(Trim(sPhrase)) > 0 Then
                cscPhrase = New Galtarix.Cascade.AFC.CscInstructionPhraseClass
                m_Instruction.Phrases.Append(cscPhrase)
                cscPhrase.Phrase = sPhrase

                ' ItemData 1 marks a negated phrase, as set by DisplayPhrases, the not-flag button
                ' or a drop.
                If (Me.MpsPhrases.ItemData(i) = 1) Then
                    cscPhrase.NotFlag = True
                Else
                    cscPhrase.NotFlag = False
                End If

            End If
        Next i
        ' The slider is the source of relevance. Typed text outside -100..100 never moves the
        ' slider, so the last in-range value is the one stored.
        m_Instruction.Relevance = sldRelevance.Value

        m_Instruction.SearchExact = chkSearchExact.Checked


        Return True
    End Function
    Private Sub btnAddPhrase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddPhrase.Click
        'PDTS No.528:Catch message for empty instruction change dlgInstruction -start
        Dim nNewRow As Integer

        Try
            ' Caps the grid at 32 rows. Blank rows count toward the limit.
            If Me.MpsPhrases.ListCount >= 32 Then
                MessageBox.Show(dlgInstruction_lng.MaxPhrases, modMain.m_IOEM.MsgBoxTitle)
                Exit Sub
            End If
            ' Adds an empty row and opens inline editing on it. If the edit ends empty, AfterEdit
            ' removes the row again.
            nNewRow = Me.MpsPhrases.AddItem("")
            Me.MpsPhrases.StartEdit(nNewRow, 0)
            m_bModified = True 'PDTS No.528 & No.710
        Catch exc As Exception
            ' Restores the cursor before reporting the error.
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(exc, "", "")
        End Try
        'PDTS No.528:Catch message for empty instruction change dlgInstruction -end

    End Sub

    Private Sub btnDeletePhrase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDeletePhrase.Click


        ' Acts only when a row is selected. ListIndex is below zero otherwise.
        If Me.MpsPhrases.ListCount > 0 And Me.MpsPhrases.ListIndex >= 0 Then
            Me.MpsPhrases.RemoveItem(Me.MpsPhrases.ListIndex)
            m_bModified = True 'PDTS No.528 & No.710
        End If

    End Sub
    ''' <summary>
    ''' Toggles the not-flag of the selected row, both the ItemData marker and the picture. The
    ''' column is widened only when a picture is added.
    ''' </summary>
    Private Sub btnSetNotFlag_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSetNotFlag.Click
        Dim nIndex As Integer

        nIndex = Me.MpsPhrases.ListIndex

        If nIndex < 0 Then Exit Sub

        If (Me.MpsPhrases.ItemData(nIndex) = 1) Then
            Me.MpsPhrases.ItemData(nIndex) = 0
            Me.MpsPhrases.CellPicture(nIndex, 0) = Nothing
        Else
            Me.MpsPhrases.ItemData(nIndex) = 1
            Me.MpsPhrases.CellPicture(nIndex, 0) = picNotFlag.Image
            Me.MpsPhrases.MakeColumnOptimal(0)
            Me.MpsPhrases.HorizontalExtent = Me.MpsPhrases.CalcOptimalColumnWidth(0)
        End If

        m_bModified = True 'PDTS No.528 & No.710

    End Sub
    Private Sub InitInstructionControls()

        'MpsPhrases: Tree initialisation
        Me.MpsPhrases.Clear()
        Me.MpsPhrases.Columns = 1
        Me.MpsPhrases.ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.mpsFlat
        Me.MpsPhrases.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsNoHeader
        Me.MpsPhrases.OLEDropMode = Galtarix.Memphis.TreeGrid.OLEDropModeConstants.mpsOLEDropManual
        Me.MpsPhrases.DropHighlightStyle = Galtarix.Memphis.TreeGrid.DropHighlightStyleConstants.mpsDropHighlightLine
        ' Together with the manual drop mode set just above, this prepares the grid for the
        ' inline-edit and drag-drop handlers below.
        Me.MpsPhrases.OpenEnded = True

    End Sub

    Private Sub MpsPhrases_ItemDblClick(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsPhrases.ItemDblClick
        Dim sTemp As String

        ' A double-click on a row opens an input box with the current text. An empty result leaves
        ' the row unchanged.
        If eventArgs.index >= 0 Then

            sTemp = Me.MpsPhrases.CellText(eventArgs.index, 0)
            sTemp = InputDialog.InputBox(dlgInstruction_lng.ModifyPhrase, dlgInstruction_lng.ModifyPhraseTitle, sTemp)
            If Len(sTemp) > 0 Then
                Me.MpsPhrases.CellText(eventArgs.index, 0) = sTemp
                m_bModified = True 'PDTS No.528 & No.710
            End If

        End If
    End Sub
    Private Sub MpsPhrases_OLEDragDrop(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragDropEvent) Handles MpsPhrases.OLEDragDrop
        Dim phrase As String


        ' Only plain text is accepted, and the drag-over handler shows the same copy or none
        ' effect. The dropped phrase is appended to the grid as a new row.
        If eventArgs.pData.GetFormat(Galtarix.Memphis.TreeGrid.VBRUN.ClipBoardConstants.vbCFText) Then
            eventArgs.effect = Galtarix.Memphis.TreeGrid.VBRUN.DragDropEffectConstants.vbDropEffectCopy
            phrase = CStr(eventArgs.pData.GetData(vbCFText))
            ' Keeps only the first line of multi-line text. For example, "alpha" CRLF "beta"
            ' becomes "alpha".
            If InStr(1, phrase, vbCrLf) > 0 Then phrase = Strings.Left(phrase, InStr(1, phrase, vbCrLf) - 1)
            ' AddItem returns the new row's index, which is used here to mark the dropped phrase
            ' as not negated.
            Me.MpsPhrases.ItemData(Me.MpsPhrases.AddItem(phrase)) = 0
            Me.MpsPhrases.MakeColumnOptimal(0)
            Me.MpsPhrases.HorizontalExtent = Me.MpsPhrases.CalcOptimalColumnWidth(0)
            m_bModified = True 'PDTS No.528 & No.710
        Else
            eventArgs.effect = Galtarix.Memphis.TreeGrid.VBRUN.DragDropEffectConstants.vbDropEffectNone
        End If

    End Sub
    ''' <summary>
    ''' Shows a copy effect only for plain-text data, matching what the drop handler accepts.
    ''' </summary>
    Private Sub MpsPhrases_OLEDragOver(ByVal eventSender As System.Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragOverEvent) Handles MpsPhrases.OLEDragOver

        If eventArgs.pData.GetFormat(Galtarix.Memphis.TreeGrid.VBRUN.ClipBoardConstants.vbCFText) Then
            eventArgs.effect = Galtarix.Memphis.TreeGrid.VBRUN.DragDropEffectConstants.vbDropEffectCopy
        Else
            eventArgs.effect = Galtarix.Memphis.TreeGrid.VBRUN.DragDropEffectConstants.vbDropEffectNone
        End If

    End Sub

    ''' <summary>
    ''' Lets only digits, the minus sign and backspace (character 8) through. Text that is not
    ''' numeric still fails the IsNumeric test in TextChanged.
    ''' </summary>
    Private Sub txtRelevance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRelevance.KeyPress
        Dim bValid As Boolean = False

        If IsNumeric((e.KeyChar)) Then bValid = True
        If e.KeyChar = "-" Then bValid = True
        If e.KeyChar = ChrW(8) Then bValid = True
        e.Handled = Not bValid

    End Sub
    Private Sub txtRelevance_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRelevance.TextChanged
        Dim nRelevance As Integer

        If m_bDuringInit Then Exit Sub
        If m_bAutomaticChanges Then Exit Sub

        ' Partial input such as a lone "-" is not numeric and is ignored. A number outside the
        ' range, such as 150, marks the instruction modified but leaves the slider where it was.
        If IsNumeric(txtRelevance.Text) Then
            nRelevance = CInt(txtRelevance.Text)
            If nRelevance >= -100 And nRelevance <= 100 Then
                sldRelevance.Value = nRelevance
            End If
            m_bModified = True 'PDTS No.528 & No.710
        End If
    End Sub
    Private Sub sldRelevance_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles sldRelevance.ValueChanged

        If m_bDuringInit Then Exit Sub
        If m_bAutomaticChanges Then Exit Sub
        ' Mirrors a user change of the slider into the text box. The TextChanged that follows
        ' writes the same value back to the slider.
        txtRelevance.Text = CStr(sldRelevance.Value)
        m_bModified = True 'PDTS No.528 & No.710

    End Sub
    Private Sub sldRelevance_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles sldRelevance.Scroll

        ' Acts only while m_bDuringInit is set. During normal editing, ValueChanged does the
        ' syncing instead.
        If m_bDuringInit And m_bAutomaticChanges = False Then
            txtRelevance.Text = CStr(sldRelevance.Value)
            m_bModified = True 'PDTS No.528 & No.710
        End If

    End Sub
    ''' <summary>
    ''' Clicking an already selected row opens inline editing of its text.
    ''' </summary>
    Private Sub MpsPhrases_ItemClickAgain(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsPhrases.ItemClickAgain
        Me.MpsPhrases.StartEdit(e.index, 0)
    End Sub
    Private Sub MpsPhrases_AfterEdit(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_AfterEditEvent) Handles MpsPhrases.AfterEdit
        ' A row whose edit ends empty is removed. This drops the blank rows added by the Add
        ' button and on activation. Whitespace-only rows stay, and ApplyProperties filters them
        ' out.
        If Len(e.newString) = 0 Then
            Me.MpsPhrases.RemoveItem(e.index)
            m_bModified = True 'PDTS No.528 & No.710
            Exit Sub
        End If
        m_bModified = True 'PDTS No.528 & No.710

    End Sub
    Private Sub dlgInstruction_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Makes the change handlers ignore any control changes during teardown.
        m_bDuringInit = True
    End Sub
    Private Sub dlgInstruction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Whenever the dialog is activated with no phrases, adds one blank row and starts editing
        ' it, so the first phrase can be typed at once.
        If Me.MpsPhrases.ListCount = 0 Then
            Me.MpsPhrases.AddItem("")
            Me.MpsPhrases.StartEdit(0, 0)
        End If
    End Sub
    Private Sub chkSearchExact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSearchExact.CheckedChanged

        ' Only toggles made by the user mark the instruction modified.
        If m_bDuringInit Then Exit Sub
        If m_bAutomaticChanges Then Exit Sub

        m_bModified = True 'PDTS No.528 & No.710


    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Shared because it uses only the help context constant.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        ProjectExtension.modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub dlgInstruction_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If m_bOKPressed Then
            ' Applies the edits only on an OK close. A failed validation cancels the close, so the
            ' user can fix the phrases.
            If Not ApplyProperties() Then
                e.Cancel = True
                m_bOKPressed = False
            End If
        End If

    End Sub

    Private Sub dlgInstruction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' Only records the OK press. Validation and writing back happen in FormClosing.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_bOKPressed = True
    End Sub
End Class
