Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation
''' <summary>
''' Contract for locator dialogs hosted by the application. They report focus, modification,
''' formatter and help requests through events.
''' </summary>
Public Interface ILocatorDialog
    ''' <summary>
    ''' Describes if we are locating a entire locator, a subfield of a locator,
    ''' an alternative within a subfield and so on.
    ''' </summary>
    Enum eTestExecutionMode
        ''' <summary>
        ''' Used by Testing.ExecuteInputLocators. Local locates nothing beforehand. Dependent runs
        ''' the locators from DependentLocators. All runs every locator before this one's index.
        ''' </summary>
        [Local] = 0
        Dependent = 1
        All = 2
        ' The names under which the locator dialogs ask for the same modes.
        TEST_MODE_NONE = [Local]
        TEST_MODE_DEPENDENTS = Dependent
        TEST_MODE_ALL = All
        ' Set when a dialog gets a new document or its settings change: the test bar goes back to Local.
        savedThresholds = [Local]
        activeTraining = [Local]
        EmbeddedLocatorAndFilter = [Local]
        etemResultsView = [Local]
        TestUsingXDoc = [Local]
        testTestCurrentDocument = [Local]
        tmTestSelf = [Local]
        ExecuteLocatorSilently = [Local]
        eTEM_TestLayout = [Local]
    End Enum

    ''' <summary>
    ''' This event gets raised when a dialog gets activated.
    ''' </summary>
    Event DialogGotFocus()

    ''' <summary>
    ''' This event gets raised when another dialog gets activated and this dialog
    ''' gets deactivated.
    ''' </summary>
    Event DialogLostFocus()

    ''' <summary>
    ''' This event gets raised when a formatter is to be shown.
    ''' </summary>
    Event ShowFormatter(formatterName As String)

    ''' <summary>
    ''' This event gets raised when a subfield has been renamed.
    ''' </summary>
    Event SubfieldsChanged(oldSubfieldName As String, newSubfieldName As String)

    ''' <summary>
    ''' This event gets raised when a subfield has been deleted.
    ''' </summary>
    Event SubfieldDeleted(subfieldName As String)

    ''' <summary>
    ''' This event is raised when the Locator Dialog is modified.
    ''' </summary>
    Event Modified()
    ''' <summary>
    ''' Requests help for the given topic id; the parameter name is kept as declared.
    ''' </summary>
    Event ShowHelp(topidId As Integer)
    ''' <summary>
    ''' Starts a Locator by setting the necessary instances.
    ''' </summary>
    ''' <param name="cscProject">Current CascadeProject.</param>
    ''' <param name="cscClass">Current CascadeClass.</param>
    ''' <param name="regionNames">Names of the regions.</param>
    ''' <param name="cscLocatorDef">Current CascadeLocator.</param>
    ''' <param name="documentViewer">Current DocumentViewer.</param>
    ''' <param name="extTrainingSet">Current TrainingSet.</param>
    Sub Start(cscProject As CscProject, cscClass As CscClass, regionNames As List(Of String), cscLocatorDef As CscLocatorDef, documentViewer As IDocumentViewer, extTrainingSet As IDocumentSetReadOnly)

    ''' <summary>
    ''' Sets the XDoc and displays the locator values.
    ''' </summary>
    ''' <param name="docNode">The document node used to display the values.</param>
    ''' <param name="textEditable">Specifies if the given DocNode's text is editable.</param>
    Sub SetDocNode(docNode As CscDocNode, textEditable As Boolean)

    ''' <summary>
    ''' Saves the entered values into the Locator.
    ''' </summary>
    Sub SaveChanges()
End Interface
