Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows.Forms

Partial Public Class ctlFieldDef
    Inherits System.Windows.Forms.UserControl

    Private WithEvents m_oLocatorPropDlg As System.Windows.Forms.Form

    Public Event Changed As ChangedEventHandler

    ''' <summary>
    ''' Applies a new choice from the method cell of the locator grid. Each exit that cancels the
    ''' change puts back the cell's original value.
    ''' </summary>
    Private Sub LocatorChanged(ByVal cell As UltraGridCell)
        Dim oRegistry As New CscExtractionMethodRegistry
        Dim sLocScriptText As String = ctlFieldDef_lng.LocScript
        Dim sInheritedText As String = ctlFieldDef_lng.Inherited
        Dim sNoneText As String = ctlFieldDef_lng.None
        Dim oLoc As CscLocatorDef
        oLoc = m_oClass.Locators.Item(cell.Row.Index)

        If IsDerivedProjectLocator(m_oClass, cell.Row.Index) Then

            ' Confirmation is only asked when the inherited locator still has no method of its own
            ' and no script, and the new choice is neither Inherited nor None. Any answer other
            ' than Yes restores the previous cell value.
            If oLoc.LocatorMethod Is Nothing AndAlso oLoc.FireScriptEvent = False AndAlso _
                cell.Text <> ctlFieldDef_lng.Inherited AndAlso _
                cell.Text <> ctlFieldDef_lng.None Then

                If MsgBox(ctlFieldDef_lng.ModifyProjectLocator, MsgBoxStyle.YesNoCancel Or _
                    MsgBoxStyle.Information, m_Ioem.MsgBoxTitle) <> vbYes Then
                    cell.Value = cell.OriginalValue
                    Exit Sub
                End If
            End If

        End If

        Dim bAskUnlink As Boolean = False
        If Not oLoc.LocatorMethod Is Nothing Then
            ' Choosing the method that is already assigned changes nothing. The flag is reset so
            ' that the property dialog does not open.
            If LocMethodIsTheSame(oLoc.LocatorMethod, cell.Text) Then
                ' We don't want to open the property dialog if the locator method field had been selected and thus activated
                ' Check if this is the case - if so, don't open the property dialog by setting the flag below to false
                m_bLocatorCellListIsOpen = False
                Exit Sub    ' Do nothing
            End If
            ' Replacing an existing method or script always needs a Yes, and No restores the
            ' previous cell value.
            bAskUnlink = True
        Else
            If oLoc.FireScriptEvent = True Then
                bAskUnlink = True
            End If
        End If

        If bAskUnlink Then
            If MessageBox.Show(ctlFieldDef_lng.Replace, m_Ioem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                cell.Value = cell.OriginalValue
                m_bLocatorCellListIsOpen = False
                Exit Sub
            End If
        End If

        Dim sDispName As String = cell.Text
        Select Case sDispName
            Case sLocScriptText
                ' User wants script code to get executed for this locator
                oLoc.RemoveLocatorMethod()
                oLoc.FireScriptEvent = True
            ' This label is compared as a literal, unlike the other choices, which come from
            ' ctlFieldDef_lng.
            Case "Use parent method"
                oLoc.RemoveLocatorMethod()
                oLoc.FireScriptEvent = False
            Case ""
                oLoc.RemoveLocatorMethod()
                oLoc.FireScriptEvent = False
            Case sNoneText, sInheritedText
                oLoc.RemoveLocatorMethod()
                oLoc.FireScriptEvent = False
            Case Else
                ' User wants a special locator method to get executed for this locator field.
                ' Get the internal name of the locator method (display name is a localized name)

                Dim sLocName As String
                Dim oExtract As ICscExtractionMethod

                Try
                    ' The cell shows a localized display name, but the registry creates methods by
                    ' their internal name.
                    sLocName = GetExtractionNameFromDisplayName(cell.Text)
                    If sLocName = "Zone" Then
                        If MessageBox.Show(ctlFieldDef_lng.UseZoneLocator, m_Ioem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            cell.Value = cell.OriginalValue
                            m_bLocatorCellListIsOpen = False
                            Exit Sub
                        End If
                    End If
                    oExtract = oRegistry.CreateExtractionMethod(sLocName)
                    oLoc.AssignLocatorMethod(oExtract)
                Catch
                    MessageBox.Show(Err.Description, m_Ioem.MsgBoxTitle)
                End Try
                oLoc.FireScriptEvent = False
        End Select

        ' Listeners are notified before the row is redrawn from the changed locator.
        RaiseEvent Changed()
        UpdateLocator(cell.Row.Index)
        m_bLocatorCellListIsOpen = False
    End Sub

    ''' <summary>
    ''' Compares internal names, so the same method shown under a localized label still counts as
    ''' equal.
    ''' </summary>
    Private Function LocMethodIsTheSame(ByVal oMethod As ICscExtractionMethod, ByVal DisplayName As String) As Boolean
        Return oMethod.Name = m_MethodNameMapping.GetInternalNameByDisplayName(DisplayName)
    End Function

    Private Sub LocatorGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocatorGrid.DoubleClick
        ' Make sure that the row area (not just the scrollbar) was double clicked before showing the property dialog
        If LocatorGrid.ActiveRow Is Nothing Then Exit Sub
        ' The row must be both active and selected, otherwise the double-click is ignored.
        If Not LocatorGrid.ActiveRow.Selected Then Exit Sub

        Dim nIndex As Integer
        nIndex = GetDoubleClickRowIndex(sender)
        If nIndex > -1 Then
            DisplayLocatorPropDialog()
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the row under the last entered element, or -1 when there is no row or
    ''' an adjustable element is under the cursor.
    ''' </summary>
    Private Function GetDoubleClickRowIndex(ByVal sender As Object) As Integer
        Dim oGrid As UltraGrid
        oGrid = sender
        Dim oElement As Infragistics.Win.UIElement
        oElement = oGrid.DisplayLayout.UIElement.LastElementEntered
        Dim oRowElement As RowUIElement
        If TypeOf (oElement) Is RowUIElement Then
            oRowElement = oElement
        Else
            oRowElement = oElement.GetAncestor(GetType(RowUIElement))
        End If
        If oRowElement Is Nothing Then Return -1
        Dim oRow As UltraGridRow
        oRow = oRowElement.GetContext(GetType(UltraGridRow))
        If oRow Is Nothing Then Return -1

        ' Do not handle the event if the double click did happen on top of the scroll bar
        Dim ptMousePosition As Point = oGrid.PointToClient(Control.MousePosition)
        Dim oTestElem As Infragistics.Win.UIElement = oElement.AdjustableElementFromPoint(ptMousePosition)
        ' An adjustable element under the mouse means the double-click hit something that can be
        ' resized or dragged rather than row content, so it is ignored.
        If Not oTestElem Is Nothing Then Return -1

        Return oRow.Index
    End Function

    Private Sub lblLocatorInfo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLocatorInfo.LinkClicked
        ' Find all rows in the field grid that contain the currently selected locator
        Dim bFound As Boolean = False
        Dim sLocatorName As String = LocatorGrid.ActiveRow.Cells(0).Text
        Dim oRows As RowEnumerator = FieldGrid.Rows.GetEnumerator
        Dim oCells As UltraGridCell
        Dim oRow As UltraGridRow
        While oRows.MoveNext
            oRow = oRows.Current
            oCells = oRow.Cells(2)
            ' A row matches on the exact locator name, or on text that starts with the name
            ' followed by a dot, as in a subfield reference "Amount.Currency". A name ending
            ' in the same letters, such as "NetAmount.", does not match.
            If oCells.Value.Equals(sLocatorName) Or InStr(oCells.Value.ToString, sLocatorName & ".") = 1 Then
                If Not bFound Then
                    bFound = True
                    ' Activate the first row that was found in order to scroll to it
                    oRow.Activate()
                End If
                oRow.Selected = True
            Else
                ' Rows that do not match are deselected, so only the fields using this locator
                ' stay selected.
                If oRow.Selected Then oRow.Selected = False
            End If
        End While
    End Sub

    Private Sub LocatorGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocatorGrid.AfterRowActivate
        If LocatorGrid.ActiveRow Is Nothing Then Exit Sub

        Dim oUpButton, oDownButton, oCopyButton As Infragistics.Win.UltraWinToolbars.ButtonTool
        oUpButton = utmLocators.Tools("Move Locator Up")
        oDownButton = utmLocators.Tools("Move Locator Down")
        oCopyButton = utmLocators.Tools("Copy Locator")

        oUpButton.SharedProps.Enabled = True
        oDownButton.SharedProps.Enabled = True

        Dim nRow As Integer = LocatorGrid.ActiveRow.Index

        ' Select only the previously was active row so we don't have the selection border after collapsing a child node
        LocatorGrid.Selected.Rows.Clear()
        LocatorGrid.Rows(nRow).Selected = True

        ' Derived locators can be copied but never moved. Own locators can be moved but not
        ' copied.
        If m_oClass.Locators.Item(nRow).Derived Then
            oUpButton.SharedProps.Enabled = False
            oDownButton.SharedProps.Enabled = False
            oCopyButton.SharedProps.Enabled = True
        Else
            oCopyButton.SharedProps.Enabled = False
        End If

        If nRow > 0 Then
            ' A locator may not move above a derived one, so derived entries keep their place at
            ' the top. For example, with rows [derived, derived, own, own], row 2 cannot move up
            ' because row 1 is derived.
            If m_oClass.Locators.Item(nRow - 1).Derived Then
                oUpButton.SharedProps.Enabled = False
            End If
        End If

        If nRow = 0 Then oUpButton.SharedProps.Enabled = False
        If nRow = (LocatorGrid.Rows.Count - 1) Then oDownButton.SharedProps.Enabled = False
    End Sub

    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        RefreshUltraLabel(lblHeader)
        RefreshUltraWinGrid(FieldGrid)
        RefreshUltraWinGrid(LocatorGrid)
    End Sub

    Private Sub FieldGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.AfterRowActivate
        ' Ctrl or Shift alone means the user is extending a multi-selection, which the code below
        ' would reset. Ctrl and Shift together do not skip it.
        If (Control.ModifierKeys = Keys.Control) Or (Control.ModifierKeys = Keys.Shift) Then
            Exit Sub
        End If
        If FieldGrid.ActiveRow Is Nothing Then Exit Sub

        Dim oUpButton, oDownButton As Infragistics.Win.UltraWinToolbars.ButtonTool
        oUpButton = utmFieldDefs.Tools("Move Field Up")
        oDownButton = utmFieldDefs.Tools("Move Field Down")
        oUpButton.SharedProps.Enabled = True
        oDownButton.SharedProps.Enabled = True

        Dim nRow As Integer = FieldGrid.ActiveRow.Index
        ' Select only the previously was active row so we don't have the selection border after collapsing a child node
        FieldGrid.Selected.Rows.Clear()
        FieldGrid.Rows(nRow).Selected = True

        If m_oClass.Fields.Item(nRow).Derived Then
            oUpButton.SharedProps.Enabled = False
            oDownButton.SharedProps.Enabled = False
        End If

        If nRow > 0 Then
            If m_oClass.Fields.Item(nRow - 1).Derived Then
                oUpButton.SharedProps.Enabled = False
            End If
        End If

        If nRow = 0 Then oUpButton.SharedProps.Enabled = False
        If nRow = (FieldGrid.Rows.Count - 1) Then oDownButton.SharedProps.Enabled = False

        ' While a drag-selection is in progress, the existing selection is kept.
        If Not m_bDragging Then
            FieldGrid.Selected.Rows.Clear()
        End If
        FieldGrid.ActiveRow.Selected = True

        Dim oField As CscFieldDef
        oField = m_oClass.Fields.Item(FieldGrid.ActiveRow.Index)
        ' Keeps the field-type menu button in step with the activated field.
        SetFieldTypeMenuButton(oField.FieldType)

    End Sub

    Private Sub FieldGrid_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FieldGrid.SelectionDrag
        m_bDragging = True
    End Sub

    Private Sub FieldGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FieldGrid.MouseUp
        m_bDragging = False
    End Sub

    Private Sub LocatorGrid_BeforeCellListDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles LocatorGrid.BeforeCellListDropDown
        ' The list is rebuilt for this locator on every drop-down. The flag set next lets
        ' LocatorChanged see that the change came from the list.
        FillLocatorMethodCombo(m_oClass.Locators.Item(e.Cell.Row.Index), "")
        m_bLocatorCellListIsOpen = True
    End Sub

    Private Sub FieldGrid_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.LostFocus
        If Not FieldGrid.ActiveCell Is Nothing Then
        End If
    End Sub

    Private Sub FieldGrid_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles FieldGrid.MouseEnterElement
        ' If the mouse is over a headeruielement then assign it to the column variable
        If TypeOf (e.Element) Is HeaderUIElement Then
            m_FieldGridColumnHeader = e.Element.GetContext(GetType(Infragistics.Win.UltraWinGrid.ColumnHeader))
        End If
    End Sub

    Private Sub FieldGrid_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles FieldGrid.MouseLeaveElement
        ' Set this variable to null because the mouse has left the fieldgrid
        m_FieldGridColumnHeader = Nothing
    End Sub

    ''' <summary>
    ''' A header under the mouse, recorded by MouseEnterElement, selects the header menu. Otherwise
    ''' the clicked cell or row is activated before the field menu opens.
    ''' </summary>
    Private Sub FieldGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FieldGrid.MouseDown
        ' Only react on Right clicks
        If e.Button = System.Windows.Forms.MouseButtons.Right And Not (m_FieldGridColumnHeader Is Nothing) Then
            ' Show the context menu for columnheaders
            utmFieldDefs.ShowPopup("PopupMenuColHeaders")
        Else
            ' No column header was clicked - now we assume the click occured onto a cell or a row. 
            ' Therefore we will catch the cell and the row and activate them. 
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                Dim oLayout As UltraGridUIElement
                oLayout = FieldGrid.DisplayLayout.UIElement

                Dim oPoint As New Point(e.X, e.Y)
                Dim oElement As Infragistics.Win.UIElement
                Dim oCell As UltraGridCell
                ' The cell is tried first, then the row, so that menu commands act on the item
                ' that was right-clicked.
                oElement = oLayout.ElementFromPoint(oPoint)
                oCell = oElement.GetContext(GetType(UltraGridCell))
                If Not oCell Is Nothing Then
                    oCell.Activate()
                Else
                    Dim oRow As UltraGridRow
                    oRow = oElement.GetContext(GetType(UltraGridRow))
                    If Not oRow Is Nothing Then
                        oRow.Activate()
                    End If
                End If
                utmFieldDefs.ShowPopup("Tree_FieldsContextMenu")
            End If
        End If
    End Sub

    Private Sub LocatorGrid_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles LocatorGrid.MouseEnterElement
        ' If the mouse is over a headeruielement then assign it to the column variable
        If TypeOf (e.Element) Is HeaderUIElement Then
            m_LocatorGridColumnHeader = e.Element.GetContext(GetType(Infragistics.Win.UltraWinGrid.ColumnHeader))
        End If
    End Sub

    Private Sub LocatorGrid_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles LocatorGrid.MouseLeaveElement
        ' Set this variable to null because the mouse has left the locatorgrid
        m_LocatorGridColumnHeader = Nothing
    End Sub

    ''' <summary>
    ''' Same rule as the field grid. The header recorded on mouse enter decides between the header
    ''' menu and the locator menu.
    ''' </summary>
    Private Sub LocatorGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LocatorGrid.MouseDown
        ' Only react on Right clicks
        If e.Button = System.Windows.Forms.MouseButtons.Right And Not (m_LocatorGridColumnHeader Is Nothing) Then
            ' Show the context menu for columnheaders
            utmLocators.ShowPopup("PopupMenuColHeaders")
        Else
            ' No column header was clicked - now we assume the click occured onto a cell or a row. 
            ' Therefore we will catch the cell and the row and activate them. 
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                Dim oLayout As UltraGridUIElement
                oLayout = LocatorGrid.DisplayLayout.UIElement

                Dim oPoint As New Point(e.X, e.Y)
                Dim oElement As Infragistics.Win.UIElement
                Dim oCell As UltraGridCell
                oElement = oLayout.ElementFromPoint(oPoint)
                oCell = oElement.GetContext(GetType(UltraGridCell))
                If Not oCell Is Nothing Then
                    oCell.Activate()
                Else
                    Dim oRow As UltraGridRow
                    oRow = oElement.GetContext(GetType(UltraGridRow))
                    If Not oRow Is Nothing Then
                        oRow.Activate()
                    End If
                End If
                utmLocators.ShowPopup("Tree_LocatorsContextMenu")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns every column-toggle button back on. "Definition Class" exists in both toolbars
    ''' managers and is set in each.
    ''' </summary>
    Private Sub ResetColumnHeaders()
        Dim oButton As StateButtonTool

        oButton = utmFieldDefs.Tools("Field Name")
        oButton.Checked = True
        oButton = utmFieldDefs.Tools("Definition Class")
        oButton.Checked = True
        oButton = utmFieldDefs.Tools("Locator")
        oButton.Checked = True

        oButton = utmLocators.Tools("Locator Name")
        oButton.Checked = True
        oButton = utmLocators.Tools("Definition Class")
        oButton.Checked = True

        oButton = utmLocators.Tools("Method")
        oButton.Checked = True

        oButton = utmLocators.Tools("Error")
        oButton.Checked = True

    End Sub

    Private Sub FieldGrid_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles FieldGrid.DoubleClickRow
    End Sub

    Private Sub FieldGrid_BeforeCellListDropDown(ByVal sender As Object, _
        ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles FieldGrid.BeforeCellListDropDown

        m_bFieldCellListIsOpen = True

        ' GetLocatorList refills the drop-down, which can change the cell. The text shown before
        ' refilling is saved and written back afterwards.
        Dim sValue As String
        sValue = e.Cell.Text()
        ' The following code is necessary for mouse as well as keybord handling if the
        ' cell is already in edit mode
        If sValue = "" Then
            sValue = e.Cell.Value
        End If

        GetLocatorList(m_oClass.Fields.Item(e.Cell.Row.Index))
        e.Cell.Value = sValue
    End Sub

    Private Sub FieldGrid_CellChange(ByVal sender As Object, ByVal e As CellEventArgs) Handles FieldGrid.CellChange

        ' Only column 2 holds the locator. Changes are ignored while its drop-down is open.
        If e.Cell.Column.Index <> 2 Then Exit Sub       ' only locator column must be checked
        If m_bFieldCellListIsOpen Then Exit Sub

        Dim sLocatorName As String
        sLocatorName = m_oClass.Fields.Item(e.Cell.Row.Index).Locator
        ' Check if this value from the drop down list box is in fact allowed as in the case
        ' cell default value for non inherited values.
        If sLocatorName = "" Then
            e.Cell.Value = e.Cell.Value
        ElseIf m_oClass.Locators.ItemExists(sLocatorName) Then
            e.Cell.Value = LocatorText(m_oClass.Fields.Item(e.Cell.Row.Index))
        Else
            e.Cell.Value = e.Cell.Value
        End If

    End Sub

    ''' <summary>
    ''' Each grid needs the sum of its row heights plus its header plus 48. The larger of the two is
    ''' returned, capped at 460. For example, 5 rows of 20 with a header of 25 give 100 + 25 + 48 =
    ''' 173. An empty grid gives its header height plus 48.
    ''' </summary>
    Public Function GetMaxHeight() As Integer
        Dim i As Integer
        Dim nFHeight As Integer = 0
        Dim nLHeight As Integer = 0

        For i = 0 To FieldGrid.Rows.Count - 1
            nFHeight = nFHeight + FieldGrid.Rows(i).Height
        Next i

        nFHeight = nFHeight + FieldGrid.DisplayLayout.Bands(0).Header.Height
        nFHeight = nFHeight + 48

        For i = 0 To LocatorGrid.Rows.Count - 1
            nLHeight = nLHeight + LocatorGrid.Rows(i).Height
        Next i

        nLHeight = nLHeight + LocatorGrid.DisplayLayout.Bands(0).Header.Height
        nLHeight = nLHeight + 48

        Return Math.Min(Math.Max(nFHeight, nLHeight), 460)

    End Function

    ''' <summary>
    ''' Reports whether any subclass sets its own method for the locator in the given row. The name
    ''' of the first such class is returned in classname.
    ''' </summary>
    Private Function GetHasOverwrittenLocators(ByVal index As Integer, ByRef classname As String) As Boolean
        Dim sLocatorName As String
        sLocatorName = LocatorGrid.Rows(index).Cells(0).Text
        Dim j As Integer

        ' Check if there are overwritten locators in the subclasses
        For j = 1 To m_oClass.SubClasses.Count
            If CheckRecursiveOverwrittenLocators(m_oClass.SubClasses.Item(j), sLocatorName, classname) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A depth-first search. A branch ends where a subclass lacks the locator. A locator without
    ''' its own method passes the search on to that class's subclasses.
    ''' </summary>
    Private Function CheckRecursiveOverwrittenLocators(ByVal oClass As CscClass, ByVal LocName As String, ByRef classname As String) As Boolean
        If Not oClass.Locators.ItemExists(LocName) Then Return False
        Dim oLoc As CscLocatorDef
        oLoc = oClass.Locators.ItemByName(LocName)
        If oLoc.LocatorMethod Is Nothing Then

            ' Not set at this level - try it with subclasses
            Dim ChildHasError As Boolean = False
            Dim j As Integer
            For j = 1 To oClass.SubClasses.Count
                ChildHasError = CheckRecursiveOverwrittenLocators(oClass.SubClasses.Item(j), LocName, classname)
                If ChildHasError Then Return True
            Next j
            Return False

        Else
            classname = oClass.Name
            Return True
        End If

    End Function

    ''' <summary>
    ''' Removes every character listed in m_ForbiddenChars. An empty list leaves the string
    ''' unchanged.
    ''' </summary>
    Private Sub RemoveForbiddenChars(ByRef s As String)
        Dim k As Integer
        For k = 0 To m_ForbiddenChars.Length - 1
            s = Replace(s, m_ForbiddenChars.Chars(k), "")
        Next k
    End Sub

    ''' <summary>
    ''' Opens the dialog that matches the formatter's type, owned by the locator property dialog.
    ''' Any other type name opens nothing.
    ''' </summary>
    Private Sub m_ILocatorDlg_ShowFormatter(ByVal sFormatterName As String) Handles m_ILocatorDlg.ShowFormatter
        Dim oWindow As New MetaWindowWinForms(m_oLocatorPropDlg)
        Dim oFormatter As ICscFieldFormatter = m_oProject.FieldFormatters.ItemByName(sFormatterName)
        Dim sType As String
        sType = oFormatter.TypeName
        Select Case sType
            Case "AmountFormatter"
                Galtarix.ProjectExtension.dlgAmountFormatter.DisplayFormatterDlg(oFormatter, m_oProject, oWindow)
            Case "DateFormatter"
                Galtarix.ProjectExtension.dlgDateFormatter.DisplayFormatterDlg(oFormatter, m_oProject, oWindow)
            Case "PercentageFormatter"
                Galtarix.ProjectExtension.dlgPercentageFormatter.DisplayFormatterDlg(oFormatter, m_oProject, oWindow)
            Case "NumberFormatter"
                Galtarix.ProjectExtension.dlgNumberFormatter.DisplayFormatterDlg(oFormatter, m_oProject, oWindow)
            Case "ScriptFormatter"
                Galtarix.ProjectExtension.dlgScriptFormatter.DisplayFormatterDlg(oFormatter, m_oProject, oWindow)
        End Select
    End Sub

    ''' <summary>
    ''' m_CurrentLocator must still index the locator whose property dialog reported the rename.
    ''' </summary>
    Private Sub m_ILocatorDlg_SubfieldsChanged(ByVal OldSubfieldName As String, ByVal NewSubfieldName As String) Handles m_ILocatorDlg.SubfieldsChanged
        CheckFieldsAfterSubFieldRename(m_oClass.Locators.Item(m_CurrentLocator).Name, OldSubfieldName, NewSubfieldName)
    End Sub

End Class
