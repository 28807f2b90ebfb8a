''' <summary>Interface for setting up a doc folder object</summary>
Public Interface IDocFolder
    ''' <summary>Go to the next doc in the folder.</summary>
    Sub GotoNextDoc()

    ''' <summary>Go to the previous doc in the folder</summary>
    Sub GotoPrevDoc()

    ''' <summary>Get the number of docs in the folder.</summary>
    ''' <returns>Docs in folder.</returns>
    Function GetDocCount() As Integer

    ''' <summary>Get current document index</summary>
    ''' <returns>Index</returns>
    Function GetCurrentDocIndex() As Integer

    ''' <summary>Get current XDoc filename.</summary>
    ''' <returns>Filename.</returns>
    Function GetCurrentXDocFilename() As String

    ''' <summary>Get the current doc's doc node.</summary>
    ''' <returns>Doc node.</returns>
    Function GetCurrentDocNode() As Cascade.Project.CscDocNode

    ''' <summary>Event that is fired when the current document changes.</summary>
    ''' <param name="DocIndex">Index</param>
    ''' <param name="AllowPrev">Whether to allow a prior doc</param>
    ''' <param name="AllowNext">Whether to allow a next doc</param>
    Event CurrentDocumentChanged(ByVal DocIndex As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean)

End Interface
