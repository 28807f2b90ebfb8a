#Region "Imports"

Imports Galtarix.ProjectExtension.modMain
Imports Galtarix.Validation
#End Region

Public Class FieldChooserDialog

#Region "Constants"

  Private Const HELP_CONTEXT_ID As Integer = 63

#End Region

#Region "Member Variables"

  'Has the fields been modified
  Private m_Modified As Boolean = False

  'Is the control being swaped
  Private m_bSwap As Boolean = False

#End Region

#Region "Property access methods"

  Public ReadOnly Property Modified() As Boolean
    Get
      Return m_Modified
    End Get
  End Property

  Public ReadOnly Property FieldItems() As CheckedListBox.ObjectCollection
    Get
      Return FieldsList.Items
    End Get
  End Property

#End Region

#Region "Private Class Methods"

  Private Sub UpdateControls()
    ' The first item's lock decides the rules, so the list must hold at least one item and locked
    ' fields are expected at the top.
    Dim locked As Boolean = CType(FieldsList.Items(0), FieldItem).FieldRenderer.Lock

    Dim enable As Boolean = False

    'Enable or disable the MoveUpButton.
    'If the list is locked the first two lines can not be moved.
    If locked Then
      If FieldsList.SelectedIndex > 1 Then
        enable = True
      End If
    Else
      If FieldsList.SelectedIndex > 0 Then
        enable = True
      End If
    End If
    MoveUpButton.Enabled = enable

    enable = False
    'Enable or disable the MoveDownButton
    If locked Then
      ' With the first item locked, index 0 can never move down and index 1 can never move up, so
      ' the first position stays fixed.
      If FieldsList.SelectedIndex > 0 AndAlso FieldsList.SelectedIndex < FieldsList.Items.Count - 1 Then
        enable = True
      End If
    Else
      If FieldsList.SelectedIndex < FieldsList.Items.Count - 1 Then
        'Only selected items that are not at the last position can be move down
        enable = True
      End If
    End If
    MoveDownButton.Enabled = enable
  End Sub

  ''' <summary>
  ''' m_bSwap keeps SelectedIndexChanged from reading the list while items are removed and
  ''' reinserted; UpdateControls is called at the end to make up for the skipped handler.
  ''' </summary>
  Private Sub Swap(ByVal Index As Integer, ByVal NewIndex As Integer)
    'Only the object at the new index in the list actually moves.
    'by swapping the item at index with the item at newIndex, we get the desired effect.
    m_bSwap = True

    Dim currentObject As Object
    ' Select current item
    currentObject = FieldsList.Items(Index)

    FieldsList.Items.RemoveAt(Index)
    FieldsList.Items.Insert(NewIndex, currentObject)

    FieldsList.SelectedItem = currentObject
    m_bSwap = False

    ' Set the new position checkbox
    FieldsList.SetItemChecked(NewIndex, CType(currentObject, FieldItem).FieldRenderer.Show)

    If CType(currentObject, FieldItem).FieldRenderer.Lock Then
      ' Non editable Item
      FieldsList.SetItemCheckState(NewIndex, CheckState.Indeterminate)
    End If
    UpdateControls()
  End Sub

  Private Shared Sub ShowHelp()
    Galtarix.ProjectExtension.modMain.ShowHelp(HELP_CONTEXT_ID)
  End Sub

#End Region

#Region "Control Event Handlers"

  Private Sub FieldChooserDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Each entry's value is its ColumnType, which SortTypeCombo_ValueChanged casts back.
    SortTypeCombo.Items.Add(ColumnType.ctText, FieldChooserDialog_lng.SortTypeText)
    SortTypeCombo.Items.Add(ColumnType.ctNumber, FieldChooserDialog_lng.SortTypeNumber)
    SortTypeCombo.Items.Add(ColumnType.ctDate, FieldChooserDialog_lng.SortTypeDate)
    SortTypeCombo.Items.Add(ColumnType.ctPercent, FieldChooserDialog_lng.SortTypePercent)
    ' Make sure the lock fields can not be check.
    Dim i As Integer

    For i = 0 To FieldsList.Items.Count - 1
      Dim item As FieldItem = CType(FieldsList.Items(i), FieldItem)
      If item.FieldRenderer.Lock Then
        FieldsList.SetItemCheckState(i, CheckState.Indeterminate)
      End If
    Next i
    ' Select first item
    FieldsList.SelectedIndex = 0
  End Sub

  ''' <summary>
  ''' Indeterminate marks a locked field, and once set it cannot change.
  ''' </summary>
  Private Sub FieldsList_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles FieldsList.ItemCheck

    'This prevents the lock fields from being unchecked.
    If e.CurrentValue = CheckState.Indeterminate Then e.NewValue = CheckState.Indeterminate

    ' Nothing is selected while Load marks locked fields, so that loop leaves Show alone.
    If FieldsList.SelectedIndex < 0 Then Return
    ' This writes to the selected item, not e.Index, so callers must select an item before
    ' changing its check state.
    CType(FieldsList.SelectedItem, FieldItem).FieldRenderer.Show = (e.NewValue <> CheckState.Unchecked)
    m_Modified = True
  End Sub

  Private Sub FieldsList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldsList.SelectedIndexChanged
    If m_bSwap Then Exit Sub
    Dim wasModified As Boolean = m_Modified
    WidthEditor.Value = CType(FieldsList.Items(FieldsList.SelectedIndex), FieldItem).FieldRenderer.Width
    SortTypeCombo.Value = CType(FieldsList.Items(FieldsList.SelectedIndex), FieldItem).FieldRenderer.Type
    m_Modified = wasModified

    UpdateControls()

  End Sub

  Private Sub MoveUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpButton.Click
    Dim current As Integer
    ' Current selection
    current = FieldsList.SelectedIndex

    Swap(current, current - 1)
    m_Modified = True
  End Sub

  Private Sub MoveDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownButton.Click
    Dim current As Integer
    ' Current selection
    current = FieldsList.SelectedIndex

    Swap(current, current + 1)
    m_Modified = True
  End Sub

  Private Sub WidthEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WidthEditor.ValueChanged
    CType(FieldsList.SelectedItem, FieldItem).FieldRenderer.Width = CType(WidthEditor.Value, Int32)
    m_Modified = True
  End Sub

  Private Sub SortTypeCombo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SortTypeCombo.ValueChanged
    CType(FieldsList.SelectedItem, FieldItem).FieldRenderer.Type = CType(SortTypeCombo.Value, ColumnType)
    m_Modified = True
  End Sub

  Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    ShowHelp()
  End Sub

#End Region

End Class
