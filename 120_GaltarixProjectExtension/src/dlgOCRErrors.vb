' Edits a project's list of OCR error and replacement pairs through a grid. Start fills the grid
' from the project, shows the dialog modally and returns whether an add or delete reached the
' project. Add and the per-row delete button write straight to the project and then rebuild the
' grid. OK rewrites the project list from the grid rows and restores the earlier list if any add
' fails.
Imports Galtarix.Cascade.Project

Public Class dlgOCRErrors

    Private m_oProject As CscProject
    Private m_bDuringLoad As Boolean = False
    ''' <summary>
    ''' Set after a successful add or any delete, and returned by Start.
    ''' </summary>
    Private m_bChanged As Boolean = False
    Private Const HELP_CONTEXT_ID As Integer = 2070

    Public Function Start(ByVal Owner As System.Windows.Forms.IWin32Window, _
                  ByVal oProj As CscProject) As Boolean
        m_oProject = oProj

        ' The flag is raised only while the first fill of the grid runs.
        m_bDuringLoad = True
        InitGrid()
        m_bDuringLoad = False

        ' ShowDialog blocks until the dialog closes, so the value returned below covers every edit
        ' made while it was open.
        Me.ShowDialog(Owner)

        Return m_bChanged
    End Function

    Private Sub UltraGrid1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout
        e.Layout.Bands(0).Columns(0).Header.Caption = dlgOCRErrors_lng.err
        e.Layout.Bands(0).Columns(1).Header.Caption = dlgOCRErrors_lng.rep
        e.Layout.Bands(0).Columns(2).Header.Caption = dlgOCRErrors_lng.del
        e.Layout.Bands(0).Columns(2).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        e.Layout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the project in project order, then selects and activates the row at
    ''' Index. The default of -1 picks the last row: with 3 pairs, row 2 is chosen. With no pairs
    ''' the index stays -1 and nothing is selected.
    ''' </summary>
    Private Sub InitGrid(Optional ByVal Index As Integer = -1)
        Dim sErr As String = ""
        Dim sRepl As String = ""
        UltraDataSource1.Rows.Clear()
        For i As Integer = 0 To m_oProject.GetOCRErrorCount() - 1
            Dim Row(2) As String
            m_oProject.GetOCRError(sErr, sRepl, i)
            Row(0) = sErr
            Row(1) = sRepl
            Row(2) = "  " & dlgOCRErrors_lng.del
            UltraDataSource1.Rows.Add((Row))
        Next
        UltraGrid1.UpdateData()

        If Index = -1 Then
            Index = UltraGrid1.Rows.Count - 1
        End If
        If Index >= 0 Then
            UltraGrid1.Rows(Index).Selected = True
            UltraGrid1.Rows(Index).Activate()
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' A rejected pair leaves the flag unchanged, but the grid is still rebuilt.
            m_oProject.AddOCRError(txtErrorChar.Text, txtReplaceChar.Text)
            m_bChanged = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxTitle)
        End Try
        InitGrid()
    End Sub

    Private Sub UltraGrid1_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles UltraGrid1.ClickCellButton
        ' Deleting by grid row index works because InitGrid adds rows in the same order as the
        ' project list.
        m_oProject.DeleteOCRError(e.Cell.Row.Index)
        ' This selects the row above the deleted one. Deleting row 0 passes -1, which selects the
        ' new last row.
        InitGrid(e.Cell.Row.Index - 1)
        m_bChanged = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Integer
        Dim sErr As String = ""
        Dim sRepl As String = ""
        ' Keeps a copy of the current pairs so they can be put back if rewriting them fails.
        Dim aOld As New System.Collections.Generic.List(Of String())
        For i = 0 To m_oProject.GetOCRErrorCount() - 1
            m_oProject.GetOCRError(sErr, sRepl, i)
            aOld.Add(New String() {sErr, sRepl})
        Next
        ' The list is emptied first so that it ends up matching the grid exactly, including text
        ' edited in the cells.
        ClearOCRErrors()
        Try
            For i = 0 To UltraGrid1.Rows.Count - 1
                m_oProject.AddOCRError(UltraGrid1.Rows(i).Cells(0).Text, UltraGrid1.Rows(i).Cells(1).Text)
            Next
        Catch ex As Exception
            ClearOCRErrors()
            For Each aPair As String() In aOld
                m_oProject.AddOCRError(aPair(0), aPair(1))
            Next
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxTitle)
            Exit Sub
        End Try
        Me.Close()
    End Sub

    Private Sub ClearOCRErrors()
        ' Deletes from the end so that the indices still to be deleted do not shift.
        For i As Integer = m_oProject.GetOCRErrorCount() - 1 To 0 Step -1
            m_oProject.DeleteOCRError(i)
        Next
    End Sub

    Private Shared Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Shared Sub frmGlobalColumnSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub txtErrorChar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtErrorChar.ValueChanged
        ' Add is enabled only when the error text is non-empty and differs from the replacement
        ' text.
        If txtErrorChar.Text <> "" And txtErrorChar.Text <> txtReplaceChar.Text Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If
    End Sub

    Private Sub txtReplaceChar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReplaceChar.ValueChanged
        ' Repeats the check from the error-text handler, so either box can change the Add button.
        If txtErrorChar.Text <> "" And txtReplaceChar.Text <> txtErrorChar.Text Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If
    End Sub
End Class
