''' <summary>
''' A modal dialog edits which table fields of a VisibleFields object are hidden and which field is
''' its first-query field. Execute hands the object to the form and shows it. On load, SetUI fills a
''' three-column data source from the object's pipe-separated HiddenFields and its FirstQueryField;
''' the columns are field name, visible flag and first-query flag. While the user edits, CellChange
''' keeps at least one field visible and lets the first-query flag sit on no more than one row,
''' which must be visible. On OK the rows are read back into a pipe-joined hidden list and a
''' first-query name, Ok writes both onto the object, and Execute then saves it.
''' </summary>
Public Class dlgVisFldsEditor

#Region "Private Members"
    ''' <summary>
    ''' Built by OK_Button_Click and written to the object only by Ok.
    ''' </summary>
    Private _hiddenFields As String = String.Empty
    Private _visibleFields As VisibleFields
    ''' <summary>
    ''' Stays empty if no row carries the first-query flag; if several did, the last one read would
    ''' win.
    ''' </summary>
    Private _firstQueryCol As String = String.Empty
    ''' <summary>
    ''' Help context number passed to ShowWebHelp by InternalShowHelp.
    ''' </summary>
    Private Const CONTEXTID As Integer = 3223
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns True only when the dialog closes with OK and otherwise keeps the default False. The
    ''' dialog edits the object it is given through VisFieldObject rather than a separate copy, and
    ''' inputObject itself is never reassigned.
    ''' </summary>
    Public Shared Function Execute(ByRef inputObject As VisibleFields) As Boolean
        Dim myEditor As New dlgVisFldsEditor
        myEditor.VisFieldObject = inputObject
        If myEditor.ShowDialog = DialogResult.OK Then
            Dim oExistingClone As VisibleFields = myEditor.VisFieldObject
            myEditor.VisFieldObject = Nothing
            myEditor.VisFieldObject = oExistingClone
            'Save to table
            myEditor.VisFieldObject.Save()
            Execute = True
        End If
        ' Runs on both the OK and the Cancel path.
        myEditor.Dispose()

    End Function
#End Region
    
#Region "Properties"
    Public Property VisFieldObject() As VisibleFields
        Get
            Return _visibleFields
        End Get
        Set(ByVal Value As VisibleFields)
            _visibleFields = Value
        End Set
    End Property

#End Region

#Region "Events"
    Private Sub dlgVisFldsEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' VisFieldObject must be set before the form loads, because SetUI reads _visibleFields
        ' without a null check.
        SetUI()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim sHiddenFields As String = String.Empty
        For Each dfRow As Infragistics.Win.UltraWinDataSource.UltraDataRow In udsVisibleFields.Rows
            Dim bFirstQuery As Boolean = False
            Dim bVisible As Boolean = False
            ' Cell 0 is the field name, cell 1 the visible flag and cell 2 the first-query flag.
            ' If TryParse cannot read a value, the flag stays False.
            Dim sTableFldName As String = dfRow.GetCellValue(0).ToString
            Boolean.TryParse(dfRow.GetCellValue(1).ToString, bVisible)
            Boolean.TryParse(dfRow.GetCellValue(2).ToString, bFirstQuery)
            If Not bVisible Then
                ' For example, with fields A, B and C where B and C are unchecked, this builds
                ' "B|C|".
                sHiddenFields &= sTableFldName & "|"
            End If
            If bFirstQuery Then
                _firstQueryCol = sTableFldName
            End If
        Next
        If sHiddenFields.Trim.EndsWith("|") Then
            ' Drops the one trailing separator, so "B|C|" becomes "B|C". An empty string is left
            ' empty.
            sHiddenFields = sHiddenFields.Trim.Remove(sHiddenFields.Trim.LastIndexOf("|"c), 1)
        End If
        _hiddenFields = sHiddenFields
        Ok()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Cancel()
    End Sub

    Private Sub Ok()
        ' The result is set before the values are copied, and Close runs last.
        Me.DialogResult = Windows.Forms.DialogResult.OK ' set the dialogresult to OK

        VisFieldObject.HiddenFields = _hiddenFields
        VisFieldObject.FirstQueryField = _firstQueryCol

        Me.Close()
    End Sub

    Private Sub Cancel()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SetUI()

        Dim sList As New Generic.List(Of String)
        ' Skips the split for an empty value, because splitting an empty string would put one
        ' empty entry into the list.
        If _visibleFields.HiddenFields <> String.Empty Then
            sList.AddRange(_visibleFields.HiddenFields.Split("|"c))
        End If
        Dim firstQuerySet As Boolean = False
        For Each sFldName As String In _visibleFields.TableFlds
            Dim dfValues(2) As Object
            dfValues(0) = sFldName
            ' Contains is case-sensitive here, while the first-query comparison below ignores
            ' case.
            If sList.Contains(sFldName) Then
                dfValues(1) = False
            Else
                dfValues(1) = True
            End If
            ' Only the first matching name gets the flag, even if the name appears more than once.
            If Not firstQuerySet Then
                If String.Compare(sFldName, _visibleFields.FirstQueryField, True) = 0 Then
                    dfValues(2) = True
                    firstQuerySet = True
                Else
                    dfValues(2) = False
                End If
            Else
                dfValues(2) = False
            End If
            udsVisibleFields.Rows.Add(dfValues)
        Next
        ' If no field matched FirstQueryField, the flag goes to the first visible row. If every
        ' row is hidden, no row gets it.
        If Not firstQuerySet Then
            For Each dfRow As Infragistics.Win.UltraWinDataSource.UltraDataRow In udsVisibleFields.Rows
                Dim bVisible As Boolean = False
                Dim bFirstQuery As Boolean = False
                Boolean.TryParse(dfRow.GetCellValue(1).ToString, bVisible)
                Boolean.TryParse(dfRow.GetCellValue(2).ToString, bFirstQuery)
                If bVisible Then
                    dfRow(2) = True
                    Exit For
                End If
            Next
        End If
    End Sub

#End Region

   
    Private Sub btnHelp_Click(sender As Object, e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub MappingGrid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles VisibleFieldsGrid.InitializeLayout
        e.Layout.Bands(0).Columns(0).Header.Caption = My.Resources.dlgVisFldsEditor_lng.TableField
        e.Layout.Bands(0).Columns(0).Header.ToolTipText = My.Resources.dlgVisFldsEditor_lng.TableField_tooltip
        e.Layout.Bands(0).Columns(1).Header.Caption = My.Resources.dlgVisFldsEditor_lng.Visibility
        e.Layout.Bands(0).Columns(1).Header.ToolTipText = My.Resources.dlgVisFldsEditor_lng.Visibility_tooltip
        e.Layout.Bands(0).Columns(2).Header.Caption = My.Resources.dlgVisFldsEditor_lng.FirstQuery
        e.Layout.Bands(0).Columns(2).Header.ToolTipText = My.Resources.dlgVisFldsEditor_lng.FirstQuery_tooltip
        ' The name column is disabled so field names cannot be edited, and the first-query column
        ' is hidden when CanShowFirstField is False.
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        e.Layout.Bands(0).Columns(2).Hidden = Not _visibleFields.CanShowFirstField
    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(CONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(_oem.RegSection), "HelpRootPath", m_sMsgBoxTitle)
    End Sub

    Private Sub VisibleFieldsGrid_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles VisibleFieldsGrid.CellChange
        ' Uses Text, the value being edited, rather than the committed Value.
        If e.Cell.Column.Index = 1 And Not CBool(e.Cell.Text) Then
            'If the True value was unchecked we need to maka sure that at least one item is visible
            Dim bOneVisible As Boolean = False
            For Each dfRow As Infragistics.Win.UltraWinDataSource.UltraDataRow In udsVisibleFields.Rows
                ' Skips the row being edited, because its stored value may still be True.
                If (Not (dfRow.Index = e.Cell.Row.Index)) AndAlso CBool(dfRow(1)) Then
                    bOneVisible = True
                    Exit For
                End If
            Next
            If Not bOneVisible Then
                MessageBox.Show(My.Resources.dlgVisFldsEditor_lng.AtLeastOneVisibile, m_sMsgBoxTitle)
                ' Reverts the uncheck so that at least one field stays visible.
                e.Cell.Value = True
                Exit Sub
            Else
                If CBool(e.Cell.Row.Cells(2).Value) Then
                    ' Commits the uncheck first so the loop below treats this row as hidden, and
                    ' the flag then moves to the first visible row. For example, with rows A
                    ' (visible, flagged), B (hidden) and C (visible), unchecking A moves the flag
                    ' to C.
                    e.Cell.Value = e.Cell.Text
                    Dim bFirstFound As Boolean = False
                    For Each dfRow As Infragistics.Win.UltraWinDataSource.UltraDataRow In udsVisibleFields.Rows
                        If CBool(dfRow(1)) Then
                            If Not bFirstFound Then
                                dfRow(2) = True
                                bFirstFound = True
                            Else
                                dfRow(2) = False
                            End If
                        Else
                            dfRow(2) = False
                        End If
                    Next
                End If
            End If
        End If

        ' A hidden row cannot take the first-query flag. Otherwise checking one row clears the
        ' flag on every other row.
        If e.Cell.Column.Index = 2 And CBool(e.Cell.Text) Then
            If Not CBool(e.Cell.Row.Cells(1).Value) Then
                MsgBox(My.Resources.dlgVisFldsEditor_lng.Not_on_invisible, , m_sMsgBoxTitle)
                e.Cell.Value = False
            Else
                For Each dfRow As Infragistics.Win.UltraWinDataSource.UltraDataRow In udsVisibleFields.Rows
                    If dfRow.Index = e.Cell.Row.Index Then
                        dfRow(2) = True
                    Else
                        dfRow(2) = False
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub dlgVisFldsEditor_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the same help as the Help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
