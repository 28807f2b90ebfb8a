Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
''' <summary>
''' Control around the page viewer. Clear resets it after a data change. The events report next and
''' previous document or page requests back to the host.
''' </summary>
Public Interface IViewerControl

	''' <summary>
	''' Has to be called every time a data change occurs. E.g. new image was loaded.
	''' </summary>
	Sub Clear()

	''' <summary>
	''' Shows the given document node in the viewer.
	''' </summary>
	''' <param name="DocNode">The document node.</param>
	''' <param name="MakeVisible">The boolean to show the obeject.</param>
	Sub ShowDocNode(DocNode As CscDocNode, MakeVisible As [Boolean])

	''' <summary>
	''' Shows the given document node page.
	''' </summary>
	''' <param name="PageIndex">The page index.</param>
	Sub ShowDocNodePage(PageIndex As Integer)

	''' <summary>
	''' Refreshes the current image.
	''' </summary>
	''' <param name="PageIndex">The page index.</param>
	Sub RefreshImage(PageIndex As Integer)

	''' <summary>
	''' Sets the visibility of the previous document node button.
	''' </summary>
	''' <param name="Enable">The boolean to enable the button.</param>
	Sub EnablePrevDoc(Enable As [Boolean])

	''' <summary>
	''' Sets the visibility of the next document node button.
	''' </summary>
	''' <param name="Enable">The boolean to enable the button.</param>
	Sub EnableNextDoc(Enable As [Boolean])

	''' <summary>
	''' Displays the image in black and white.
	''' </summary>
	''' <param name="value">The Color Converrsion values.</param>
	Sub DisplayInBW(value As ICscColorConversion)

	''' <summary>
	''' Matches the KeyEventHandler signature, so a host can pass its key events on unchanged.
	''' </summary>
	Sub ForwardKeyDown(sender As Object, e As KeyEventArgs)

	Function GetCurrentFilename() As [String]

	Event NextDocPressed()

	Event PrevDocPressed()

	''' <summary>
	''' Both page events carry the page index requested.
	''' </summary>
	Event NextPagePressed(PageIndex As Integer)

	Event PrevPagePressed(PageIndex As Integer)

	''' <summary>
	''' show is True for a show request and False for a hide request.
	''' </summary>
	Event ShowOrHideCalled(show As Boolean)
End Interface
