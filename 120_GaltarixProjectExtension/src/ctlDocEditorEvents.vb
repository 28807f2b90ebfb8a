Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator

' The events of the document editor (ctlDocEditor) to its container (dlgEditDocument): a changed field,
' the field and locator property requests, the viewer window's visibility and bounds, which only the
' container knows (IDocumentViewerProperties), the XDoc field set by a word click, the shown image's
' resolution (0, 0 when none is shown) and the highlight mode.
Public Delegate Sub FieldChangedEventHandler()
Public Delegate Sub DisplayFieldPropertiesEventHandler(ByVal oField As Field)
Public Delegate Sub DisplayLocatorPropertiesEventHandler(ByVal oField As Field)
Public Delegate Sub OnSetWindowVisibleEventHandler(ByVal bVisible As Boolean)
Public Delegate Sub OnGetWindowVisibleEventHandler(ByRef bVisible As Boolean)
Public Delegate Sub OnSetWindowWidthEventHandler(ByVal nValue As Integer)
Public Delegate Sub OnGetWindowWidthEventHandler(ByRef nValue As Integer)
Public Delegate Sub OnSetWindowHeightEventHandler(ByVal nValue As Integer)
Public Delegate Sub OnGetWindowHeightEventHandler(ByRef nValue As Integer)
Public Delegate Sub OnSetWindowLeftEventHandler(ByVal nValue As Integer)
Public Delegate Sub OnGetWindowLeftEventHandler(ByRef nValue As Integer)
Public Delegate Sub OnSetWindowTopEventHandler(ByVal nValue As Integer)
Public Delegate Sub OnGetWindowTopEventHandler(ByRef nValue As Integer)
Public Delegate Sub OnSetXDocFieldEventHandler(ByVal oXDocField As CscXDocField)
Public Delegate Sub DpiChangedEventHandler(ByVal dpiX As Integer, ByVal dpiY As Integer)
Public Delegate Sub HighlightModeChangedEventHandler(ByVal newMode As eHighlightMode)
