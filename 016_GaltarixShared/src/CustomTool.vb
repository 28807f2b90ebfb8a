' Builds a fixed catalogue of toolbar and menu commands, each a pair of a string key and a display
' label. Each key is a public constant. Each shared CustomNameUI field couples one of those
' constants with a label from the CustomKeyCodeUI_lng resource class, or in one case with a
' literal. GetToolItemList collects 60 of the 65 shared fields into a fresh array, in its own
' fixed order, for callers to walk. No member changes state: the fields are built once when the
' class is first used and are read on each GetToolItemList call.
Imports Galtarix.Transformation.Shared

''' <summary>
''' Every member is Shared or Const, so callers use the type name and never need an instance.
''' </summary>
Public Class CustomTool

#Region "Constants"

	' UI strings usage

	Public Const KEY_CLOSE_BATCH As String = "CloseBatch"
	''' <summary>
	''' The batch keys have values that do not follow the constant names. KEY_ROTATE_BATCH_LEFT is
	''' "BatchRotateLeft", not "RotateBatchLeft". Referring to the constant rather than retyping a
	''' literal keeps the exact spelling.
	''' </summary>
	Public Const KEY_OPEN_BATCH As String = "OpenBatch"
	Public Const KEY_SORT_BATCH As String = "SortBatch"
	Public Const KEY_SUSPEND_BATCH As String = "SuspendBatch"
	Public Const KEY_ROTATE_BATCH_LEFT As String = "BatchRotateLeft"
	Public Const KEY_ROTATE_BATCH_RIGHT As String = "BatchRotateRight"
	Public Const KEY_ROTATE_BATCH_180 As String = "BatchRotate180"

	''' <summary>
	''' The key formats are mixed. Most values are PascalCase, but Page_Next and its neighbours use
	''' underscores, some keys contain spaces, and KEY_EXPAND_COLLAPSE contains a slash. A key
	''' therefore cannot be rebuilt from a field name by a simple rule.
	''' </summary>
	Public Const KEY_CONFIRM As String = "Confirm"
	Public Const KEY_FIRST_DOCUMENT As String = "FirstDocument"
	Public Const KEY_LAST_DOCUMENT As String = "LastDocument"
	Public Const KEY_NEXT_DOCUMENT As String = "NextDocument"
	Public Const KEY_PREVIOUS_DOCUMENT As String = "PreviousDocument"
	Public Const KEY_NEXT_PROBLEM As String = "NextProblem"
	Public Const KEY_PREVIOUS_PROBLEM As String = "PreviousProblem"
	Public Const KEY_RECLASSIFY As String = "Reclassify"
	Public Const KEY_DELETE_DOCUMENT As String = "DeleteDocument"
	Public Const KEY_MERGE_DOCUMENT As String = "MergeDocument"
	Public Const KEY_MERGE_SELECTED_DOCUMENTS As String = "MergeSelectedDocuments"
	Public Const KEY_SPLIT As String = "Split"
	Public Const KEY_EXPAND As String = "Expand"
	Public Const KEY_COLLAPSE As String = "Collapse"
	Public Const KEY_EXPAND_COLLAPSE As String = "Expand/Collapse"
	Public Const KEY_MOVE_UP_DOCUMENT As String = "MoveUpDocument"
	Public Const KEY_MOVE_DOWN_DOCUMENT As String = "MoveDownDocument"
	Public Const KEY_MOVE_TO_BEGIN_DOCUMENT As String = "MoveToBeginDocument"
	Public Const KEY_MOVE_TO_END_DOCUMENT As String = "MoveToEndDocument"
	Public Const KEY_SCROLL_TO_FIRST_DOCUMENT As String = "ScrollToFirstDocument"
	Public Const KEY_SCROLL_TO_LAST_DOCUMENT As String = "ScrollToLastDocument"
	Public Const KEY_DOCUMENT_ROTATE_LEFT As String = "DocumentRotateLeft"
	Public Const KEY_DOCUMENT_ROTATE_RIGHT As String = "DocumentRotateRight"
	Public Const KEY_DOCUMENT_ROTATE_180 As String = "DocumentRotate180"
	Public Const KEY_MARK_DOCUMENT As String = "MarkDocument"

	''' <summary>
	''' Page rotation keys are separate strings from the document and batch rotation keys.
	''' KEY_ROTATE_LEFT is "RotateLeft", while KEY_DOCUMENT_ROTATE_LEFT is "DocumentRotateLeft", so
	''' each rotation field below carries a distinct key.
	''' </summary>
	Public Const KEY_ROTATE_LEFT As String = "RotateLeft"
	Public Const KEY_ROTATE_RIGHT As String = "RotateRight"
	Public Const KEY_PAGE_ROTATE_180 As String = "PageRotate180"
	Public Const KEY_DELETE_PAGE As String = "DeletePage"
	Public Const KEY_PAGE_NEXT As String = "Page_Next"
	Public Const KEY_PAGE_PREVIOUS As String = "Page_Previous"
	Public Const KEY_PAGE_FIRST As String = "Page_First"
	Public Const KEY_PAGE_LAST As String = "Page_Last"

	''' <summary>
	''' These four page move keys are plain phrases with spaces, unlike the PascalCase keys above
	''' them.
	''' </summary>
	Public Const KEY_PAGE_MOVE_UP As String = "Page Move Up"
	Public Const KEY_PAGE_MOVE_DOWN As String = "Page Move Down"
	Public Const KEY_PAGE_MOVE_TO_BEGINNING As String = "Page Move to beginning"
	Public Const KEY_PAGE_MOVE_TO_END As String = "Page Move to end"

	''' <summary>
	''' Both force-valid keys contain a space. They are used by Problem_Override_Problem and
	''' Problem_Restore_Problem respectively.
	''' </summary>
	Public Const KEY_FORCE_VALID As String = "Force valid"
	Public Const KEY_CLEAR_FORCE_VALID As String = "Clear force valid"

	Public Const KEY_ZOOM_IN As String = "ZoomIn"
	Public Const KEY_ZOOM_OUT As String = "ZoomOut"
	Public Const KEY_BEST_FIT As String = "BestFit"
	Public Const KEY_ENABLE_MARK_MODE As String = "EnableMarkMode"
	Public Const KEY_INSERT_ANNOTATION As String = "InsertAnnotation"
	Public Const KEY_SHOW_ANNOTATIONS As String = "ShowAnnotations"
       ''' <summary>
       ''' The {0} is a .NET composite format placeholder, so String.Format(KEY_COMMAND_, 3) gives
       ''' "Command3". As stored here, the placeholder is still literal text.
       ''' </summary>
       Public Const KEY_COMMAND_ As String = "Command{0}"
	Public Const KEY_EXPAND_ALL As String = "ExpandAll"
	Public Const KEY_COLLAPSE_ALL As String = "CollapseAll"
	Public Const KEY_COPY_PAGE As String = "CopyPage"
	Public Const KEY_COPY_PAGE_TO_NEW_DOCUMENT As String = "CopyPageToNewDocument"
	Public Const KEY_COPY_DOCUMENT As String = "CopyDocument"
	Public Const KEY_PASTE As String = "Paste"
	Public Const KEY_REJECT As String = "Reject"
	Public Const KEY_UNREJECT As String = "Unreject"
       ''' <summary>
       ''' These four keys differ in spelling from KEY_PASTE, KEY_COPY_DOCUMENT and KEY_COPY_PAGE.
       ''' The fields built from them therefore carry keys distinct from the Edit_ fields, even
       ''' where both take their label from the same resource.
       ''' </summary>
       Public Const KEY_DOCUMENT_PASTE As String = "Document_Paste"
       Public Const KEY_PAGE_PASTE As String = "Page_Paste"
       Public Const KEY_DOCUMENT_COPY As String = "Document_Copy"
       Public Const KEY_PAGE_COPY As String = "Page_Copy"

	''' <summary>
	''' Each label argument is evaluated once, in declaration order, when the shared fields of
	''' CustomTool are initialized. Later changes to resources or culture do not re-evaluate these
	''' arguments. The key constants are compile-time values, so initialization order never leaves a
	''' key unset.
	''' </summary>
	Public Shared Batch_Close As New CustomNameUI(KEY_CLOSE_BATCH, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolBatchClose)
	Public Shared Batch_Open As New CustomNameUI(KEY_OPEN_BATCH, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolBatchOpen)
	Public Shared Batch_Sort As New CustomNameUI(KEY_SORT_BATCH, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolBatchSort)
	Public Shared Batch_Suspend As New CustomNameUI(KEY_SUSPEND_BATCH, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolBatchSuspend)
	Public Shared Batch_Rotate_Left As New CustomNameUI(KEY_ROTATE_BATCH_LEFT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolBatchRotateLeft)
	Public Shared Batch_Rotate_Right As New CustomNameUI(KEY_ROTATE_BATCH_RIGHT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolBatchRotateRight)
	Public Shared Batch_Rotate_180 As New CustomNameUI(KEY_ROTATE_BATCH_180, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolBatchRotate180)

	Public Shared Document_Confirm_Class As New CustomNameUI(KEY_CONFIRM, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentConfirmClass)
	Public Shared Document_First As New CustomNameUI(KEY_FIRST_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentFirst)
	Public Shared Document_Last As New CustomNameUI(KEY_LAST_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentLast)
	Public Shared Document_Next As New CustomNameUI(KEY_NEXT_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentNext)
	Public Shared Document_Previous As New CustomNameUI(KEY_PREVIOUS_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentPrevious)
	Public Shared Document_Next_Problem As New CustomNameUI(KEY_NEXT_PROBLEM, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentNextProblem)
	Public Shared Document_Previous_Problem As New CustomNameUI(KEY_PREVIOUS_PROBLEM, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentPreviousProblem)
	Public Shared Document_Change_Class As New CustomNameUI(KEY_RECLASSIFY, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentChangeClass)
	Public Shared Document_Delete As New CustomNameUI(KEY_DELETE_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentDelete)
	''' <summary>
	''' This field uses KEY_MERGE_DOCUMENT ("MergeDocument"), while the field after it uses the
	''' separate "MergeSelectedDocuments" key.
	''' </summary>
	Public Shared Document_Merge_to_previous As New CustomNameUI(KEY_MERGE_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentMergeToPrevious)
	Public Shared Document_Merge_selected_documents As New CustomNameUI(KEY_MERGE_SELECTED_DOCUMENTS, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentMergeSelectedDocuments)
	Public Shared Document_Split As New CustomNameUI(KEY_SPLIT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentSplit)
	Public Shared Document_Expand As New CustomNameUI(KEY_EXPAND, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentExpand)
	Public Shared Document_Collapse As New CustomNameUI(KEY_COLLAPSE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumenCollapse)
	Public Shared Document_ExpandCollapse As New CustomNameUI(KEY_EXPAND_COLLAPSE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentExpandCollapse)
	Public Shared Document_Move_Up As New CustomNameUI(KEY_MOVE_UP_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentMoveUp)
	Public Shared Document_Move_Down As New CustomNameUI(KEY_MOVE_DOWN_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentMoveDown)
	Public Shared Document_Move_to_beginning As New CustomNameUI(KEY_MOVE_TO_BEGIN_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentMoveToBeginning)
	Public Shared Document_Move_to_end As New CustomNameUI(KEY_MOVE_TO_END_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentMoveToEnd)
	''' <summary>
	''' The two scroll fields take their labels from ScrollToFirst and ScrollToLast, not from the
	''' Tool-prefixed resources most other fields use.
	''' </summary>
	Public Shared Document_Scroll_To_First_Document As New CustomNameUI(KEY_SCROLL_TO_FIRST_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ScrollToFirst)
	Public Shared Document_Scroll_To_Last_Document As New CustomNameUI(KEY_SCROLL_TO_LAST_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ScrollToLast)
	Public Shared Document_Mark_Document As New CustomNameUI(KEY_MARK_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.MarkDocument)

	Public Shared Document_Rotate_Left As New CustomNameUI(KEY_DOCUMENT_ROTATE_LEFT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentRotateLeft)
	Public Shared Document_Rotate_Right As New CustomNameUI(KEY_DOCUMENT_ROTATE_RIGHT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentRotateRight)
	Public Shared Document_Rotate_180 As New CustomNameUI(KEY_DOCUMENT_ROTATE_180, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentRotate180)

	Public Shared Document_ExpandAll As New CustomNameUI(KEY_EXPAND_ALL, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentExpandAll)
       Public Shared Document_CollapseAll As New CustomNameUI(KEY_COLLAPSE_ALL, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumenCollapseAll)

	Public Shared Page_Rotate_Left As New CustomNameUI(KEY_ROTATE_LEFT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageRotateLeft)
	Public Shared Page_Rotate_Right As New CustomNameUI(KEY_ROTATE_RIGHT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageRotateRight)
	Public Shared Page_Rotate_180 As New CustomNameUI(KEY_PAGE_ROTATE_180, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageRotate180)
	Public Shared Page_Delete As New CustomNameUI(KEY_DELETE_PAGE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageDelete)
	Public Shared Page_Next As New CustomNameUI(KEY_PAGE_NEXT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageNext)
	Public Shared Page_Previous As New CustomNameUI(KEY_PAGE_PREVIOUS, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPagePrevious)
	Public Shared Page_First As New CustomNameUI(KEY_PAGE_FIRST, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageFirst)
	Public Shared Page_Last As New CustomNameUI(KEY_PAGE_LAST, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageLast)
	''' <summary>
	''' This field pairs KEY_PAGE_MOVE_UP with the ToolPageMoveLeft label, and the next pairs
	''' KEY_PAGE_MOVE_DOWN with ToolPageMoveRight. Code that looks these fields up by key sees "Page
	''' Move Up" and "Page Move Down".
	''' </summary>
	Public Shared Page_Move_Left As New CustomNameUI(KEY_PAGE_MOVE_UP, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageMoveLeft)
	Public Shared Page_Move_Right As New CustomNameUI(KEY_PAGE_MOVE_DOWN, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageMoveRight)
	Public Shared Page_Move_To_First As New CustomNameUI(KEY_PAGE_MOVE_TO_BEGINNING, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageMoveToBeginning)
	Public Shared Page_Move_To_Last As New CustomNameUI(KEY_PAGE_MOVE_TO_END, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageMoveToEnd)

	Public Shared Problem_Override_Problem As New CustomNameUI(KEY_FORCE_VALID, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolProblemOverrideProblem)
	Public Shared Problem_Restore_Problem As New CustomNameUI(KEY_CLEAR_FORCE_VALID, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolProblemRestoreProblem)

	Public Shared View_Zoom_In As New CustomNameUI(KEY_ZOOM_IN, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolViewZoomIn)
	Public Shared View_Zoom_Out As New CustomNameUI(KEY_ZOOM_OUT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolViewZoomOut)
	Public Shared View_Best_Fit As New CustomNameUI(KEY_BEST_FIT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolViewBestFit)
	Public Shared View_Enable_Mark_Mode As New CustomNameUI(KEY_ENABLE_MARK_MODE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolViewEnableMarkMode)
	Public Shared View_Add_StickyNotes As New CustomNameUI(KEY_INSERT_ANNOTATION, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolViewAddStickyNote)
	Public Shared View_Display_StickyNotes As New CustomNameUI(KEY_SHOW_ANNOTATIONS, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolViewDisplayStickyNotes)
       ''' <summary>
       ''' This is the one field whose label is a string literal rather than a resource. Its key and
       ''' label are both "Command{0}" with the placeholder unfilled. GetToolItemList does not
       ''' include it.
       ''' </summary>
       Public Shared Default_Custom_Tool As New CustomNameUI(KEY_COMMAND_, "Command{0}")

       ' Edit Menu
       Public Shared Edit_Page_Copy As New CustomNameUI(KEY_COPY_PAGE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageCopy)
       Public Shared Edit_Page_Copy_To_NewDocument As New CustomNameUI(KEY_COPY_PAGE_TO_NEW_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolCopyPageToNewDocument)
       ''' <summary>
       ''' Edit_Document_Copy shares the ToolDocumentCopy label with Document_Copy further down, and
       ''' Edit_Page_Copy shares ToolPageCopy with Page_Copy. Only the key ("CopyDocument" versus
       ''' "Document_Copy", "CopyPage" versus "Page_Copy") tells each pair apart.
       ''' </summary>
       Public Shared Edit_Document_Copy As New CustomNameUI(KEY_COPY_DOCUMENT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentCopy)
       Public Shared Edit_Paste As New CustomNameUI(KEY_PASTE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPaste)
       Public Shared Edit_Document_Reject As New CustomNameUI(KEY_REJECT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentReject)
       Public Shared Edit_Document_Unreject As New CustomNameUI(KEY_UNREJECT, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentUnreject)

       ''' <summary>
       ''' These four fields are not part of the array GetToolItemList returns, so anything that
       ''' relies on that list does not see them.
       ''' </summary>
       Public Shared Document_Paste As New CustomNameUI(KEY_DOCUMENT_PASTE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentPaste)
       Public Shared Page_Paste As New CustomNameUI(KEY_PAGE_PASTE, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPagePaste)
       Public Shared Document_Copy As New CustomNameUI(KEY_DOCUMENT_COPY, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolDocumentCopy)
       Public Shared Page_Copy As New CustomNameUI(KEY_PAGE_COPY, Galtarix.Shared.Resources.CustomKeyCodeUI_lng.ToolPageCopy)
#End Region

#Region "Public Static Functions"

	''' <summary>
	''' Returns a new array on each call, holding 60 entries. These are every shared field except
	''' Default_Custom_Tool, Document_Paste, Page_Paste, Document_Copy and Page_Copy. Because the
	''' array is new each time, replacing one of its slots has no effect on the shared fields or on
	''' arrays from other calls. The array reads the fields' values at call time.
	''' </summary>
	Public Shared Function GetToolItemList() As CustomNameUI()
		' The entry order here is independent of declaration order. Batch_Suspend comes before
		' Batch_Sort, and the 180-degree rotation comes before its left and right pair for batches
		' and documents. For pages, Page_Rotate_180 comes after left and right, and
		' View_Enable_Mark_Mode follows the two sticky-note entries. Anything indexing into the
		' result depends on this order.
		Return New CustomNameUI() {
			Batch_Close,
			Batch_Open,
			Batch_Suspend,
			Batch_Sort,
			Batch_Rotate_180,
			Batch_Rotate_Left, Batch_Rotate_Right,
			Document_Confirm_Class,
			Document_First, Document_Last,
			Document_Next, Document_Previous,
			Document_Next_Problem, Document_Previous_Problem,
			Document_Change_Class, Document_Delete,
			Document_Merge_to_previous, Document_Merge_selected_documents,
			Document_Split,
			Document_Expand, Document_Collapse, Document_ExpandCollapse,
			Document_ExpandAll, Document_CollapseAll,
			Document_Move_Up, Document_Move_Down,
			Document_Move_to_beginning,
			Document_Move_to_end, Document_Scroll_To_First_Document,
			Document_Scroll_To_Last_Document, Document_Mark_Document,
			Document_Rotate_180,
			Document_Rotate_Left, Document_Rotate_Right,
			Page_Rotate_Left, Page_Rotate_Right,
			Page_Rotate_180,
			Page_Delete, Page_Next, Page_Previous, Page_First, Page_Last,
			Page_Move_Left, Page_Move_Right,
			Page_Move_To_First, Page_Move_To_Last,
			Problem_Override_Problem, Problem_Restore_Problem,
			View_Zoom_In, View_Zoom_Out, View_Best_Fit,
			View_Add_StickyNotes, View_Display_StickyNotes,
			View_Enable_Mark_Mode,
			Edit_Page_Copy,
			Edit_Page_Copy_To_NewDocument,
			Edit_Document_Copy, Edit_Paste,
			Edit_Document_Reject, Edit_Document_Unreject
		}
	End Function

#End Region

End Class
