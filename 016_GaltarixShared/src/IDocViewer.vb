Imports Galtarix.Cascade.XDoc

''' <summary>
''' Common interface for doc viewers
''' </summary>
Public Interface IDocViewer
    ''' <summary>
    ''' Shows the next page
    ''' </summary>
    Sub GotoNextPage()

    ''' <summary>
    ''' Shows the previous page
    ''' </summary>
    Sub GotoPrevPage()

    ''' <summary>
    ''' Shows the first page
    ''' </summary>
    Sub GotoFirstPage()

    ''' <summary>
    ''' Shows the last page
    ''' </summary>
    Sub GotoLastPage()

    ''' <summary>
    ''' Zooms in by fixed value
    ''' </summary>
    Sub ZoomIn()

    ''' <summary>
    ''' Zooms out by fixed value
    ''' </summary>
    Sub ZoomOut()

    ''' <summary>
    ''' Set a specific zoom value
    ''' </summary>
    ''' <param name="ZoomVal">Zoom value (0.01 corresponds to 1%)</param>
    Sub SetZoomValue(ByVal ZoomVal As Double)

    ''' <summary>
    ''' Sets "best fit" display mode
    ''' </summary>
    Sub SetBestFit()

    ''' <summary>
    ''' Sets "fit to width" display mode
    ''' </summary>
    Sub SetFitToWidth()

    ''' <summary>
    ''' Sets "fit to height" display mode
    ''' </summary>
    Sub SetFitToHight()

    ''' <summary>
    ''' The table that is used in "Items" or "Table" display mode
    ''' </summary>
    ''' <param name="oTable">A valid table or nothing to reset</param>
    ''' <remarks>For all valid tables, the "items" that will be displayed will be the union of all item names.</remarks>
    Sub SetTable(ByVal oTable As CscXDocTable)

    ''' <summary>
    ''' Select the contrasted highlight mode
    ''' </summary>
    ''' <param name="bContrastedHighlighting">Contrasted mode on / off</param>
    Sub SetContrastedHighlighting(ByVal bContrastedHighlighting As Boolean)

    ''' <summary>
    ''' Defines, what will be shown in the viewer.
    ''' </summary>
    Property DisplayMode() As eDisplayMode

    ''' <summary>
    ''' Returns the current page number (1-based)
    ''' </summary>
    Function GetCurrentPage() As Integer

    ''' <summary>
    ''' Returns the page count
    ''' </summary>
    Function GetPageCount() As Integer

    ''' <summary>
    ''' Zoom value has been changed by user or by any of the SetZoom...() commands
    ''' </summary>
    ''' <param name="ZoomVal">New zoom value (0.01 means 1%)</param>
    ''' <remarks>This event is raised every time the zoom value is changed by a call to SetZoom...() or because the user used the UI</remarks>
    Event ZoomChanged(ByVal ZoomVal As Double)

    ''' <summary>
    ''' Displayed page number was changed by the user
    ''' </summary>
    ''' <param name="PageNr">New page number</param>
    ''' <param name="AllowPrev">Buttons "goto next/prev page" are valid and can be enabled</param>
    ''' <param name="AllowFirst">Buttons "goto first/last page" are valid and can be enabled</param>
    Event PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean)

    ''' <summary>
    ''' DisplayMode has been changed
    ''' </summary>
    ''' <param name="NewDisplayMode">New display mode</param>
    Event DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode)

    ''' <summary>
    ''' The active zone has been resized (only in training mode)
    ''' </summary>
    ''' <param name="l">Left</param>
    ''' <param name="t">Top</param>
    ''' <param name="w">Width</param>
    ''' <param name="h">Height</param>
    Event ZoneResized(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)

    ''' <summary>
    ''' The active zone has been moved (only in training mode)
    ''' </summary>
    ''' <param name="l">Left</param>
    ''' <param name="t">Top</param>
    ''' <param name="w">Width</param>
    ''' <param name="h">Height</param>
    Event ZoneMoved(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)

    ''' <summary>
    ''' The active zone has been deleted (only in training mode)
    ''' </summary>
    Event ZoneDeleted()

    ''' <summary>
    ''' A new zone has been added (only in display mode training)
    ''' </summary>
    ''' <param name="l">Left</param>
    ''' <param name="t">Top</param>
    ''' <param name="w">Width</param>
    ''' <param name="h">Height</param>
    Event ZoneAdded(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)

End Interface

''' <summary>
''' Display modes read and written through IDocViewer.DisplayMode and reported by
''' DisplayModeChanged. Each member has an explicit number, so a cast between Integer and
''' eDisplayMode names the same mode only while these numbers stay unchanged. DisplayModeTraining is
''' the zero member, so it is also the value an unassigned eDisplayMode variable or field holds.
''' </summary>
Public Enum eDisplayMode
    ''' <summary>
    ''' Zone "TrDocument"
    ''' </summary>
    DisplayModeTraining = 0

    ''' <summary>
    ''' Zone "TrItem"
    ''' </summary>
    DisplayModeTrainingWithKeywords = 1

    ''' <summary>
    ''' Nothing / helper frames for grids
    ''' </summary>
    DisplayModeNothing = 2

    ''' <summary>
    ''' Zone "Table"
    ''' </summary>
    DisplayModeTable = 3

    ''' <summary>
    ''' The values run from 0 to 10 without gaps. A new mode should take the next free number, 11,
    ''' rather than shift an existing one. Renumbering would make every integer already cast from
    ''' this enum name a different mode.
    ''' </summary>
    DisplayModeBlock = 4
    DisplayModeMasterItem = 5
    DisplayModeTableTestResults = 6
    DisplayModeTableRows = 7
    DisplayModeTableCells = 8
    DisplayModeTableColumns = 9
    DisplayModeTableField = 10
    ' The names the table control sets them by.
    edmRows = DisplayModeTableRows
    edmCells = DisplayModeTableCells
    edmColumns = DisplayModeTableColumns
    ' The names the table locator's training sets them by: the document, the master item, the table found.
    DM_OCR = DisplayModeTraining
    DM_MASTERITEM = DisplayModeMasterItem
    DM_BOUNDING_BOXES = DisplayModeTableRows
    ' The document editor's modes (120 ctlDocEditor, dlgEditDocument): field editing, the OCR results and keywords
    ' of the fields, extraction results, the table's master item (drawn in training) and its rows, cells and columns.
    EditFields = 11
    InvoiceFields = 12
    XDocFields = 13
    ExtractionFields = 14
    ExtractionTableRows = 15
    ExtractionFieldLineItems = 16
    Images = 17
    RawKeywords = 18
    SelectSingleLine = 19
    Regions = 20
    Zone = 21
    ScrollOnly = 22
    DefineSearch = 23
    ImageProcessing = 24
    ZoneProcessing = 25
    Processing = 26
    LogFileView = 27
    FitPage = DisplayModeNothing
    XDocTableHeaders = DisplayModeMasterItem
    TrainingTableRows = DisplayModeTableRows
    TrainingTableCells = DisplayModeTableCells
    TrainingTableColumns = DisplayModeTableColumns
    Fields = InvoiceFields
    Table = ExtractionTableRows
    TableTraining = Images
    DISPLAY_EXTRACTION_RESULTS = ExtractionFields
    ' The names of the editor's toolbar (dlgEditDocument) and of its viewer events.
    eDMNone = EditFields
    eDMOCRResults = InvoiceFields
    eDMKeyWords = XDocFields
    eDMImage = Images
    eDMTableLabels = XDocTableHeaders
    eDMRawKeywords = RawKeywords
    eDMSelectSingleLine = SelectSingleLine
    modeSrch = DisplayModeMasterItem
    modeScr = ScrollOnly
    modeDefineSearch = DefineSearch
    modeImageProcessing = ImageProcessing
    modeZoneProcessing = ZoneProcessing
    modeProcessing = Processing
    modeLogFileView = LogFileView
End Enum
