' Declares the delegate signatures for a grid user control's events, covering paging, table cell
' changes, combo box filling, resizing, scrolling, clearing and tabbing past the edge cells.
Partial Friend Class ctlGrid
	Inherits UserControl

	''' <summary>
	''' Items is ByRef, so a handler can assign the combo box item text and the raiser sees it.
	''' </summary>
	Public Delegate Sub FireInitializeTableComboBoxEventHandler(ByVal TableControl As Control, ByVal ColumnIndex As Integer, ByRef Items As String)
	''' <summary>
	''' PageIndex is ByRef, so a handler can report the current page back to the raiser.
	''' </summary>
	Public Delegate Sub GetCurrentPageEventHandler(ByRef PageIndex As Integer)
	Public Delegate Sub PageNeededEventHandler(ByVal PageIndex As Integer, ByVal bHighlightCurrentField As Boolean)
	Public Delegate Sub RequestFireAfterTableCellChangedEventHandler(ByVal TableFieldIndex As Integer, ByVal RowIndex As Integer, ByVal ColIndex As Integer, ByVal NewText As String)
	Public Delegate Sub RowsResizedEventHandler(ByVal oTable As ctlGrid)
	Public Delegate Sub ScrollEventHandler(sender As Control, Delta As Integer)
	Public Delegate Sub TabFromFirstCellEventHandler(ByVal sender As ctlGrid)
	Public Delegate Sub TabFromLastCellEventHandler(ByVal sender As ctlGrid)
	Public Delegate Sub TableClearedEventHandler()
	Public Delegate Sub TableScrolledEventHandler()

End Class
