Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer
''' <summary>
''' Viewer contract used for highlighting. HighlightMode and LocatorHighlightMode choose what is
''' drawn. The index properties (locator, alternative, subfield, field, table row) select which item
''' is highlighted. DisplayXDocPage loads the image only when bLoadImage is True.
''' </summary>
Public Interface IDocumentViewer
	''' <summary>
	''' Ways to display page zones.
	''' </summary>
	Enum eZoneInformation
		''' <summary>
		''' None shows no zone text. The other values label zones with the subfield name or the
		''' confidence.
		''' </summary>
		NONE = 0
		SubFieldName = 1
		CONFIDENCE = 2
		' The names under which the locator dialogs and hosts ask for the same ways.
		eNoZoneInformation = None
		eInputAndLocated = None
		Enable = None
		DOC_VIEWER_DATE = None
		All = None
		zoneNoneShowSuggestedLabels = None
		zoneNormalShowSynonyms = SubFieldName
		NAME = SubFieldName
	End Enum

	''' <summary>
	''' Gets or sets the current highlight mode.
	''' </summary>
	Property HighlightMode() As eHighlightMode

	''' <summary>
	''' Gets or sets the current locator highlight mode.
	''' </summary>
	Property LocatorHighlightMode() As eLocatorHighlightMode

	''' <summary>
	''' Gets or sets the value for whether or not the keywords inside a
	''' locator should be highlighted.
	''' </summary>
	Property HighlightKeywords() As [Boolean]

	''' <summary>
	''' Gets or sets the current locator index for highlighten.
	''' </summary>
	Property CurrentLocatorIndex() As Integer

	''' <summary>
	''' Gets or sets the current locator alternative index for highlighten.
	''' </summary>
	Property CurrentAlternativeIndex() As Integer

	''' <summary>
	''' Gets or sets the current locator alternative sub field index for highlighten.
	''' </summary>
	Property CurrentAlternativeSubFieldIndex() As Integer

	''' <summary>
	''' Gets or sets the value for whether or not all alternatives should
	''' be shown.
	''' </summary>
	Property ShowAllAlternatives() As [Boolean]

	''' <summary>
	''' Gets or sets the way how to display page zones.
	''' </summary>
	Property ZoneInformation() As eZoneInformation

	''' <summary>
	''' Gets or sets the current field index
	''' </summary>
	Property CurrentFieldIndex() As Integer

	''' <summary>
	''' Gets or sets the current table row index
	''' </summary>
	Property CurrentTableRowIndex() As Integer

	Property ContrastedHighlighting() As Boolean

	Property ReturnWords() As Boolean

	''' <summary>
	''' Returns the current display page number.
	''' </summary>
	ReadOnly Property CurrentDisplayPage() As Integer

	''' <summary>
	''' Returns the page count.
	''' </summary>
	ReadOnly Property PageCount() As Integer

	''' <summary>
	''' Displays the XDoc page.
	''' </summary>
	''' <param name="PageNr">The page number.</param>
	''' <param name="bLoadImage">The boolean to allow image loading.</param>
	Sub DisplayXDocPage(PageNr As Integer, Optional bLoadImage As Boolean = False)

	''' <summary>
	''' Sets the viewer observer.
	''' </summary>
	''' <param name="ViewerObserver">The viewer observer.</param>
	''' <param name="AllowEdit">The boolean to allow edit.</param>
	Sub SetViewerObserver(ViewerObserver As IViewerObserver, AllowEdit As [Boolean])

	''' <summary>
	''' Gets the viewer.
	''' </summary>
	''' <returns>The viewer.</returns>
	Function GetViewer() As AxMpsViewer

	''' <summary>
	''' Gets the invoked WordsSelected event
	''' </summary>
	Event WordsSelected(oWords As CscXDocWords)

	''' <summary>
	''' Sets the colors to highlight the subfields.
	''' </summary>
	''' <param name="Colors">The colors.</param>
	Sub SetSubfieldColors(Colors As List(Of System.Drawing.Color))

	''' <summary>
	''' Takes a single string argument; its format is defined by the implementation.
	''' </summary>
	Sub HighlightSpecialRects(s As String)

	Sub ResetHighlighting()
End Interface

''' <summary>
''' Values are explicit, so a new mode needs an unused number rather than a reordering.
''' </summary>
Public Enum eHighlightMode
	hmNothing = 0
	hmFields = 1
	hmLocator = 2
	hmWords = 3
	hmTable = 4
	hmRow = 5
	hmColumn = 6
	hmCell = 7
	hmRows = 8
	hmCells = 9
	hmColumns = 10
	hmKeyWords = 11
	hmLocatorTable = 12
	hmTableAsSimple = 13
	' Modes of the project builder's document editor that no locator dialog sets.
	GUIObserver = 14
	eFieldAndLineTooltipOnly = 15
	' The names under which the locator dialogs and hosts ask for the same modes.
	None = hmNothing
	hmNone = hmNothing
	hlmNone = hmNothing
	eHM_Disable = hmNothing
	eModeNoHighlighting = hmNothing
	hmAll = hmFields
	HIGHLIGHT_FIELD_VAL = hmFields
	Locator = hmLocator
	HIGHLIGHT_FIELD = hmLocator
	HighlightWord = hmLocator
	alternativeLocator = hmLocator
	ehlMarkAllAlternatives = hmLocator
	ehlSingleAlternative = hmLocator
	kHighlightAlternative = hmLocator
	ehmShowAllFields = hmLocator
	eHighlightCurrentField = hmLocator
	SplittedField = hmLocator
	eTable = hmTable
	eRow = hmRow
	eColumn = hmColumn
	eCell = hmCell
	RowCell = hmCell
	eRows = hmRows
	Rows = hmRows
	Cells = hmCells
	ColumnCell = hmColumn
	eColumns = hmColumns
	Columns = hmColumns
	CurTableRowCell = hmLocatorTable
	TableAsSimple = hmTableAsSimple
End Enum

''' <summary>
''' lhmNotDefined is 0, the value an unset field holds by default.
''' </summary>
Public Enum eLocatorHighlightMode
	lhmNotDefined = 0
	lhmAlternativeSubFields = 1
	lhmSubFieldAlternatives = 2
	' The names under which the locator dialogs and hosts ask for the same modes.
	eLocatorHighlightOff = lhmNotDefined
	Rectangle = lhmNotDefined
	PrimaryBox = lhmNotDefined
	Icon = lhmAlternativeSubFields
	Subfields = lhmSubFieldAlternatives
	AllAlternatives = lhmSubFieldAlternatives
End Enum
