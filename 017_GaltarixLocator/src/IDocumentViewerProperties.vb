''' <summary>
''' Pairs of getters and setters for the document viewer window's visibility, left and top position,
''' width and height, each held as a Boolean or Integer.
''' </summary>
Public Interface IDocumentViewerProperties
    Function GetWindowVisible() As [Boolean]
    Sub SetWindowVisible(bVal As [Boolean])

    Function GetWindowLeft() As Integer
    Sub SetWindowLeft(nVal As Integer)

    Function GetWindowTop() As Integer
    Sub SetWindowTop(nVal As Integer)

    Function GetWindowWidth() As Integer
    Sub SetWindowWidth(nVal As Integer)

    Function GetWindowHeight() As Integer
    Sub SetWindowHeight(nVal As Integer)
End Interface
