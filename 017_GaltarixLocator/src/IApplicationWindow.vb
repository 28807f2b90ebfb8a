Imports Galtarix.Cascade.Project
''' <summary>
''' Services of the host window that dialogs call through modInfo.pApplicationWindow: viewer access,
''' the current document node, the script, database and settings dialogs, and owned-form
''' registration. ShowTableSettingsDialog reports changes through its ByRef argument, while
''' ShowValidationMethodsDialog returns True when the project was modified. SetViewerControl and
''' GetViewerControl store and return the same viewer control.
''' </summary>
Public Interface IApplicationWindow
	''' <summary>
	''' Returns the IDocumentViewer interface.
	''' </summary>
	''' <returns>Returns the IDocumentViewer interface.</returns>
	Function GetDocViewer() As IDocumentViewer

	''' <summary>
	''' Returns the IDocumentViewerProperties interface.
	''' </summary>
	''' <returns>The IDocumentViewerProperties interface.</returns>
	Function GetViewerProps() As IDocumentViewerProperties

	''' <summary>
	''' Returns the current document node.
	''' </summary>
	''' <returns>The current document node.</returns>
	Function GetCurrentDocNode() As CscDocNode

	''' <summary>
	''' Shows the script window.
	''' </summary>
	''' <param name="ClassName">The name of the class.</param>
	Sub ShowScriptWindow(ClassName As [String])

	''' <summary>
	''' Shows the script window.
	''' </summary>
	''' <param name="FolderName">The name of the folder.</param>
	Sub ShowFolderScriptWindow(FolderName As [String])

	''' <summary>
	''' Shows the database window.
	''' </summary>
	Sub ShowDatabaseDialog()

	''' <summary>
	''' Shows the Formatter Dialog.
	''' </summary>
	Sub ShowFormatterDialog()

	''' <summary>
	''' Shows the Country Settings Dialog.
	''' </summary>
	Sub ShowCountrySettingsDialog()

	''' <summary>
	''' Shows the Dictionary Dialog.
	''' </summary>
	Sub ShowDictionaryDialog()

	''' <summary>
	''' Shows the Recognition Dialog.
	''' </summary>
	Sub ShowRecogProfilesDialog()

	''' <summary>
	''' Shows the Cleanup Profiles Dialog.
	''' </summary>
	Sub ShowCleanupProfilesDialog()

	''' <summary>
	''' Sets the ProjectModified flag.
	''' </summary>
	Sub SetProjectModified()

	''' <summary>
	''' Sets the ViewerControl.
	''' </summary>
	''' <param name="ViewerControl">The ViewerControl.</param>
	Sub SetViewerControl(ViewerControl As IViewerControl)

	''' <summary>
	''' Shows the TableSettings dialog.
	''' </summary>
	''' <param name="bProjectChanged">Project it changed.</param>
	Sub ShowTableSettingsDialog(ByRef bProjectChanged As [Boolean])

	''' <summary>
	''' Shows the DocReviewSettings dialog.
	''' </summary>
	Sub ShowDocReviewSettingsDialog()

	''' <summary>
	''' Shows the Locator Validation Methods dialog.
	''' </summary>
	''' <returns>Returns true if the project was modified.</returns>
	Function ShowValidationMethodsDialog() As [Boolean]

	''' <summary>
	''' Gets the ViewerControl.
	''' </summary>
	''' <returns>Returns the ViewerControl.</returns>
	Function GetViewerControl() As IViewerControl

	''' <summary>
	''' Adds the form into the collection.
	''' </summary>
	''' <param name="Form">The form.</param>
	Sub AddOwnedForm(Form As Form)

	''' <summary>
	''' Returns the title.
	''' </summary>
	''' <returns>The title.</returns>
	Function GetTitle() As [String]
End Interface
