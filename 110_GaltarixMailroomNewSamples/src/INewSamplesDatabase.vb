Imports System.Data.OleDb
Imports System.IO

Imports Galtarix.Cascade.XDoc

Namespace Galtarix.Mailroom.NewSamples
''' <summary>
''' This interfaces declares all methods to support NewSamples DB
''' </summary>
''' <remarks></remarks>
Public Interface INewSamplesDatabase

#Region "Properties"

    ''' <summary>
    ''' This property defines the BASE filename of the DB file
    ''' </summary>
    ''' <value>DB filename as Base filename</value>
    ''' <returns>Base filename of the DB file.</returns>
    ''' <remarks></remarks>
    ReadOnly Property DBFilename() As String

    ''' <summary>
    ''' This function returns the DB file path of the DB file.
    ''' </summary>
    ''' <value>Constant value of a filename as string</value>
    ''' <returns>FSL as string</returns>
    ''' <remarks>Value is set from Class initialisation and can't be changed.</remarks>
    ReadOnly Property DBFilePath() As String

    ''' <summary>
    ''' DB Connection object
    ''' </summary>
    ''' <value>OleDBConnection value</value>
    ''' <returns>OleDbConnection value</returns>
    ''' <remarks></remarks>
    ReadOnly Property Connection() As OleDbConnection

    ''' <summary>
    ''' This property sets or gets the MessageBox title value
    ''' </summary>
    ''' <value>String value</value>
    ''' <returns>String value</returns>
    ''' <remarks>The MessageBox title is used to display Message, Error and QuestionBoxes with the main window caption. Normaly you should use this value as ApplicationName for this instance.</remarks>
    Property MsgBoxTitle() As String

#End Region ' Properties

#Region "Event definitions"

    ''' <summary>
    ''' Sends a ProgressBar Update event with a new Maximum value.
    ''' </summary>
    ''' <param name="nUpdateToVersion">Maximum value to set for the ProgressBar</param>
    ''' <remarks></remarks>
    Delegate Sub DBUpdateEventHandler(ByVal nUpdateToVersion As Integer)

    ''' <summary>
    ''' Occurs when progressbar value needs to be updated
    ''' </summary>
    ''' <param name="nUpdateToVersion">New Maximum value of the progressbar.</param>
    ''' <remarks></remarks>
    Event DBUpdate As DBUpdateEventHandler

#End Region ' Event definitions

#Region "Methods"

#Region "Technical Methods"

    ''' <summary>
    ''' This function compacts the NewSamples DB file tp reduce filesize.
    ''' </summary>
    ''' <param name="sDBFileName">DB filename to compact. </param>
    ''' <remarks>Errors while compacting are passed on to the caller.</remarks>
    Sub CompactDatabase(ByVal sDBFileName As String)

#End Region ' Technical Methods

#Region "Document set support methods"

    ''' <summary>
    ''' This function retrieves a List of TrainDoc objects based on filter options.
    ''' </summary>
    ''' <param name="oFilterOptions">List of filter options (optional)</param>
    ''' <returns>List(Of TrainDoc) if any existing.</returns>
    ''' <remarks></remarks>
    Function GetTrainDocs(Optional ByVal oFilterOptions As List(Of FilterOption) = Nothing) As List(Of TrainDoc)

    ''' <summary>
    ''' This function returns a string array with all values uses as a filter value within the DB.
    ''' </summary>
    ''' <param name="sColName">Column name as string value</param>
    ''' <returns>String array containing all values used with one specified column.</returns>
    ''' <remarks></remarks>
    Function GetTrainDocFilter(ByVal sColName As String) As String()

#End Region ' Document set support methods

#Region "Generic NewSamples DB implementation"

    ''' <summary>
    ''' This functions creates as new filled database file
    ''' </summary>
    ''' <param name="Filename">Filename of DB</param>
    ''' <remarks></remarks>
    Sub Create(ByVal Filename As String)

    ''' <summary>
    ''' This function closes an existing DB connection.
    ''' </summary>
    ''' <remarks></remarks>
    Sub Close()

    ''' <summary>
    ''' This function opens as new DB connection
    ''' </summary>
    ''' <param name="Filename"></param>
    ''' <remarks></remarks>
    Sub Open(ByVal Filename As String)

#End Region ' Generic NewSamples DB implementation

#Region "NewSamples DB Samples Table implementation"

#Region "Public routines"

    ''' <summary>
    ''' This method manage the full export of a new generic sample and online learning data.
    ''' </summary>
    ''' <param name="xDoc">Input XDocument to export</param>
    ''' <param name="sGroupValue">Value of group field</param>
    ''' <param name="sNSPath">NewSamples FSL path for XDoc export</param>
    ''' <param name="sBatchClassname">Batchclass of actual XDoc</param>
    ''' <param name="sBatchName">Batchname of actual XDoc</param>
    ''' <param name="oOllData">OnlineLearningData for export. Can be Nothing</param>
    ''' <remarks></remarks>
    Sub ExportNewSample(ByVal xDoc As CscXDocument, ByVal sGroupValue As String, ByVal sNSPath As String, ByVal sBatchClassname As String, ByVal sBatchName As String, ByVal oOllData As OnlineLearningInfo)

    ''' <summary>
    ''' This method manage the full export of a specific sample and online learning data
    ''' </summary>
    ''' <param name="xDoc">Input XDocument to export.</param>
    ''' <param name="sGroupValue">Value of group field</param>
    ''' <param name="sNSPath">NewSamples FSL path for XDoc export</param>
    ''' <param name="DefClassName">Document definiton classname of source sample</param>
    ''' <param name="sBatchClassname">Batchclass of actual XDoc</param>
    ''' <param name="sBatchName">Batchname of actual XDoc</param>
    ''' <param name="oOllData">OnlineLearningData for export. Can be Nothing</param>
    ''' <remarks></remarks>
    Sub ExportSpecificSample(ByVal xDoc As CscXDocument, ByVal sGroupValue As String, ByVal sNSPath As String, ByVal DefClassName As String, ByVal sBatchClassname As String, ByVal sBatchName As String, ByVal oOllData As OnlineLearningInfo)

    ''' <summary>
    ''' This function deletes all specific sample entries.
    ''' </summary>
    ''' <returns>Number of affected records</returns>
    ''' <remarks></remarks>
    Function DeleteAllSpecificSamples() As Integer

    ''' <summary>
    ''' This function deletes one specific sample entry (in SpecSamples Table) and the referenced sample in TrainDocTable (if possible).
    ''' </summary>
    ''' <param name="Filename">Filename of sample to delete</param>
    ''' <returns>Number of affected records</returns>
    ''' <remarks></remarks>
    Function DeleteSpecificSample(ByVal Filename As String) As Integer

    ''' <summary>
    ''' This function returns the count of all specific training samples for EX export checks.
    ''' </summary>
    ''' <returns>Count of all specific samples (samples with a DefClassName entry) in the training set.</returns>
    ''' <remarks></remarks>
    Function CountAllSpecificSamples() As Integer

#End Region ' Public routines

#End Region ' NewSamples DB Samples Table implementation

#End Region ' Methods

End Interface
End Namespace
