' A modal dialog edits one validation rule: an ordered list of validation method names plus a
' make-field-valid flag. ShowValidationRule creates the form, runs it through
' DisplayValidationRule, and then disposes it. DisplayValidationRule loads the rule into the list
' box, blocks in ShowDialog, writes the checkbox back, and returns whether anything changed. The
' add, remove and move handlers change the rule object directly, keep the list box in step, and
' set the shared modified flag. After each of them, UpdateButtonStates enables only the actions
' that fit the current selection.
Imports Galtarix.Cascade.Project
Imports System.Windows.Forms
Public Class dlgSingleFieldValRule
    Private m_oProject As CscProject
    Private m_oValRule As CscValidationRule
    ''' <summary>
    ''' True while DisplayValidationRule fills the controls, so the CheckedChanged and
    ''' SelectedIndexChanged handlers do not treat setup as edits.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Returned to the caller; set by any add, remove, move or checkbox change made after loading.
    ''' </summary>
    Private m_bModified As Boolean
    Private HELP_CONTEXT_ID As Integer = 2025
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        
    End Sub
    ''' <summary>
    ''' Returns the modified flag from DisplayValidationRule; the form is disposed once the modal
    ''' dialog has returned.
    ''' </summary>
    Public Shared Function ShowValidationRule(ByVal oValRule As CscValidationRule, ByVal oProject As CscProject, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
        Dim frm As New dlgSingleFieldValRule

        frm.Text = ProjectExt.PropertyDlgCaption(oValRule.Name)
        ShowValidationRule = frm.DisplayValidationRule(oValRule, oProject, oParent)
        
        frm.Dispose()
    End Function
    Public Function DisplayValidationRule(ByVal oValRule As CscValidationRule, ByVal oProject As CscProject, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
        ' Set before filling, so selecting the first entry and setting the checkbox below do not
        ' mark the rule modified.
        m_bDuringLoad = True
        m_oProject = oProject
        m_oValRule = oValRule
        m_bModified = False
        FillListBox()
        UpdateButtonStates()
        chkMakeValid.Checked = oValRule.MakeFieldValid
        m_bDuringLoad = False
        ShowDialog(oParent)
        ' Only the flag is copied back here, after the dialog closes; the button handlers have
        ' already applied the list changes to the rule.
        oValRule.MakeFieldValid = chkMakeValid.Checked
        DisplayValidationRule = m_bModified
    End Function

    ''' <summary>
    ''' Rebuilds the list from the rule in the rule's order and selects the first entry; callers
    ''' that need another selection set it afterwards.
    ''' </summary>
    Private Sub FillListBox()
        Dim lCount As Integer
        Dim i As Integer
        
        lbValMethods.Items.Clear()
        lCount = m_oValRule.ValidationMethodCount
        For i = 0 To lCount - 1
            lbValMethods.Items.Add(m_oValRule.ValidationMethodName(i))
        Next
        If lCount > 0 Then
            lbValMethods.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Remove needs at least one item, and moving needs at least two. For example, with 3 items and
    ''' index 2 selected, Up is enabled and Down is disabled.
    ''' </summary>
    Private Sub UpdateButtonStates()
        If lbValMethods.Items.Count = 0 Then
            btnRemove.Enabled = False
        Else
            btnRemove.Enabled = True
        End If
        If lbValMethods.Items.Count <= 1 Then
            btnUp.Enabled = False
            btnDown.Enabled = False
        Else
            If lbValMethods.SelectedIndex > 0 Then
                btnUp.Enabled = True
            Else
                btnUp.Enabled = False
            End If
            If lbValMethods.SelectedIndex < lbValMethods.Items.Count - 1 Then
                btnDown.Enabled = True
            Else
                btnDown.Enabled = False
            End If
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim sName As String
        Dim bEncrypted As Boolean

        bEncrypted = False
        sName = dlgSelectValMethod.ShowSelectDialog(m_oProject, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Me), bEncrypted)
        ' Len is used as a Boolean, so an empty returned name adds nothing.
        If Len(sName) Then
            Try
                ' The rule is updated first; if it throws, the message box appears and the list
                ' box stays unchanged.
                m_oValRule.AddValidationMethodName(sName)
                lbValMethods.Items.Add(sName)
                ' The first added item is selected so that Remove has a target.
                If lbValMethods.Items.Count = 1 Then
                    lbValMethods.SelectedIndex = 0
                End If
                UpdateButtonStates()
                m_bModified = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgBoxTitle)
            End Try
        End If

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim iIndex As Integer

        iIndex = lbValMethods.SelectedIndex
        If iIndex >= 0 Then
            ' The list item and the rule entry are removed at the same index, which keeps the two
            ' aligned.
            lbValMethods.Items.RemoveAt(iIndex)
            m_oValRule.RemoveValidationMethod(iIndex)
            ' Selection moves to the previous item, or stays at 0 when the first item was removed;
            ' removing index 2 of 3 selects index 1.
            If lbValMethods.Items.Count > 0 Then
                If iIndex > 0 Then
                    iIndex = iIndex - 1
                    
                End If
                lbValMethods.SelectedIndex = iIndex
            End If

            m_bModified = True
        End If
        UpdateButtonStates()

    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim iIndex As Integer

        iIndex = lbValMethods.SelectedIndex
        If iIndex > 0 Then
            ' The rule is reordered and the list is rebuilt from it, which resets the selection to
            ' 0, so the moved item is then reselected at its new index.
            m_oValRule.MoveValidationMethod(iIndex, iIndex - 1)
            FillListBox()
            lbValMethods.SelectedIndex = iIndex - 1
            m_bModified = True
        End If
        UpdateButtonStates()

    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim iIndex As Integer

        iIndex = lbValMethods.SelectedIndex
        If iIndex < lbValMethods.Items.Count - 1 Then
            ' Same reorder, rebuild and reselect order as btnUp_Click, moving the item one place
            ' toward the end.
            m_oValRule.MoveValidationMethod(iIndex, iIndex + 1)
            FillListBox()
            lbValMethods.SelectedIndex = iIndex + 1
            m_bModified = True
        End If
        UpdateButtonStates()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub chkMakeValid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMakeValid.CheckedChanged
        ' Only changes made after loading count as edits.
        If Not m_bDuringLoad Then
            m_bModified = True
        End If
    End Sub

    Private Sub lbValMethods_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbValMethods.SelectedIndexChanged
        ' During loading, DisplayValidationRule calls UpdateButtonStates once, after the list is
        ' filled.
        If Not m_bDuringLoad Then
            UpdateButtonStates()
        End If
    End Sub

    Private Sub dlgSingleFieldValRule_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        Galtarix.Locator.modInfo.pApplicationWindow.ShowValidationMethodsDialog()
        ' Rebuilt so the list reflects the rule after the methods dialog closes; the selection
        ' returns to the first entry.
        FillListBox()
    End Sub
End Class
