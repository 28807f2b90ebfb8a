/*
 * Data contract for one unit of scheduler work exchanged over the service interfaces. A caller
 * creates a task with the default constructor, which seeds neutral values, then calls one InitFor
 * method to choose the TaskState and fill the inputs that kind of task uses. The same object
 * carries flags, metrics and data back. InternalSchedulerTask wraps a copied task with session and
 * queue bookkeeping, and CopyRequiredFromTask merges another task's flags, counts and data into it
 * through InternalCopyRequiredDataFrom.
 */
using System.Runtime.Serialization;
using System.Collections.Generic;

namespace Galtarix.Server.Scheduler.Interface
{
  /// <summary>
  /// KnownType attributes tell the data contract serializer which concrete types it may meet behind
  /// members declared as a base or interface type, such as the List&lt;IMetrics&gt; in Metrics.
  /// </summary>
  [DataContract]
  [KnownType(typeof(Times))]
  [KnownType(typeof(TaskMetrics))]
  [KnownType(typeof(DocumentMetrics))]
  [KnownType(typeof(TrainingResults))]
  public class SchedulerTask
  {
    /// <summary>
    /// These defaults hold only for tasks built locally: the data contract serializer does not run
    /// constructors, so a deserialized task takes its values from the message. GlobalDocumentID
    /// starts at -1, while the other numbers start at 0.
    /// </summary>
    public SchedulerTask()
    {
      TaskState = eTask.UndefinedTask;
      GlobalDocumentID = -1;
      ErrorCode = eReturnCode.NoError;
      ServerInstance = 0;
      ReturnValue = false;
      PageCount = 0;
      BatchStructureModified = false;
      FolderFieldsModified = false;
      DocumentStructureModified = false;
      DocumentFieldsModified = false;
      DocumentsClassChanged = false;
      TrackActionItems = false;
      ProcessedInfo = null;
      TrackingFilename = string.Empty;
      Metrics = null;
      Data = null;
      DbData = null;
      MaxResultRows = 0;
      // A fresh empty dictionary keeps FieldFilterCollection non-null on a new task;
      // InitForFuzzySearch replaces it with the caller's dictionary.
      FieldFilterCollection = new Dictionary<string, string>();
    }

    /// <summary>
    /// Shallow copy: FieldFilterCollection, DbData and Metrics end up as the same collections as in
    /// the source, so changes to their contents show in both. CollectedExtractionSampleCount and
    /// CollectedClassificationSampleCount are not copied and stay 0.
    /// </summary>
    public SchedulerTask(SchedulerTask task)
    {
      ErrorCode = task.ErrorCode;
      ErrorMessage = task.ErrorMessage;
      GlobalDocumentID = task.GlobalDocumentID;
      ProjectPath = task.ProjectPath;
      ProjectConfigurationSetName = task.ProjectConfigurationSetName;
      TaskState = task.TaskState;
      XFolderPath = task.XFolderPath;
      ServerInstance = task.ServerInstance;
      ReturnValue = task.ReturnValue;
      ProcessedInfo = task.ProcessedInfo;
      OnlineLearningPath = task.OnlineLearningPath;
      Data = task.Data;
      DbData = task.DbData;
      FieldFilterCollection = task.FieldFilterCollection;
      // Adds the flags, counts, tracking and data members; Data and DbData are assigned here a
      // second time, with the same values.
      InternalCopyRequiredDataFrom(task);
    }

    /// <summary>
    /// Each InitFor method sets only the fields its task kind uses and leaves the others unchanged,
    /// so calling it on a reused task keeps earlier values such as GlobalDocumentID or Data.
    /// </summary>
    public void InitForAutoUpdateDictionaries(string sProjectPath, string projectConfigSetName, int iServerInstance, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      TaskState = eTask.AutoUpdateDictionaries;
      ServerInstance = iServerInstance;
      OnlineLearningPath = ollPath;
    }

    public void InitForAutoUpdateLocalDatabases(string sProjectPath, string projectConfigSetName, int iServerInstance, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      TaskState = eTask.AutoUpdateLocalDatabases;
      ServerInstance = iServerInstance;
      OnlineLearningPath = ollPath;
    }

    public void InitForOpenBatch(string sXFolderPath, string sProjectPath, string projectConfigSetName, int iServerInstance, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      XFolderPath = sXFolderPath;
      TaskState = eTask.OpenBatchProcess;
      ServerInstance = iServerInstance;
      OnlineLearningPath = ollPath;
    }

    /// <summary>
    /// batchCloseMode goes into BatchModeState; this is the only InitFor method that sets it.
    /// </summary>
    public void InitForCloseBatch(string sXFolderPath, string sProjectPath, string projectConfigSetName, int iServerInstance, eBatchCloseMode batchCloseMode, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      XFolderPath = sXFolderPath;
      TaskState = eTask.CloseBatchProcess;
      ServerInstance = iServerInstance;
      BatchModeState = batchCloseMode;
      OnlineLearningPath = ollPath;
    }

    /// <summary>
    /// Besides the batch location, a separation task carries the document id and its page count.
    /// </summary>
    public void InitForSeparateDocument(string sXFolderPath, string sProjectPath, string projectConfigSetName, int iServerInstance, int iGlobalDocID, int iPageCount, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      XFolderPath = sXFolderPath;
      TaskState = eTask.SeparateDocument;
      ServerInstance = iServerInstance;
      GlobalDocumentID = iGlobalDocID;
      PageCount = iPageCount;
      OnlineLearningPath = ollPath;
    }

    /// <summary>
    /// Unlike InitForDoFoldering, which sets only Extraction, this sets all three of Classify,
    /// Extraction and Validate, plus the document id and page count.
    /// </summary>
    public void InitForProcessDocument(string sXFolderPath, string sProjectPath, string projectConfigSetName, int iServerInstance, int iGlobalDocID, bool bClassify, bool bExtract, bool bValidate, int iPageCount, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      XFolderPath = sXFolderPath;
      TaskState = eTask.ProcessDocument;
      ServerInstance = iServerInstance;
      GlobalDocumentID = iGlobalDocID;
      Classify = bClassify;
      Extraction = bExtract;
      Validate = bValidate;
      PageCount = iPageCount;
      OnlineLearningPath = ollPath;
    }

    public void InitForDoFoldering(string sXFolderPath, string sProjectPath, string projectConfigSetName, int iServerInstance, bool bExtract, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      XFolderPath = sXFolderPath;
      TaskState = eTask.DoFoldering;
      ServerInstance = iServerInstance;
      Extraction = bExtract;
      OnlineLearningPath = ollPath;
    }

    public void InitForOnlineLearning(string sXFolderPath, string sProjectPath, string projectConfigSetName, int iServerInstance, string ollPath = null)
    {
      ProjectPath = sProjectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      XFolderPath = sXFolderPath;
      TaskState = eTask.OnlineLearning;
      ServerInstance = iServerInstance;
      OnlineLearningPath = ollPath;
    }

    /// <summary>
    /// Data holds the caller's string unchanged; for FuzzySearch the same property holds a database
    /// name instead.
    /// </summary>
    public void InitForPdfGeneration(string xfolderPath, string projectPath, string projectConfigSetName, int serverInstance, int globalDocumentId, string data, string ollPath)
    {
      ProjectPath = projectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      XFolderPath = xfolderPath;
      TaskState = eTask.PdfGeneration;
      ServerInstance = serverInstance;
      GlobalDocumentID = globalDocumentId;
      Data = data;
      OnlineLearningPath = ollPath;
    }

    /// <summary>
    /// Overload for callers without an online learning path; the seven-parameter version has no
    /// default for ollPath, so this overload passes null explicitly.
    /// </summary>
    public void InitForPdfGeneration(string xfolderPath, string projectPath, string projectConfigSetName, int serverInstance, int globalDocumentId, string data)
    {
      InitForPdfGeneration(xfolderPath, projectPath, projectConfigSetName, serverInstance, globalDocumentId, data, null);
    }

    /// <summary>
    /// The search terms become the single entry of DbData: terms {"a","b"} give DbData = [
    /// {"a","b"} ]. fuzzySearchFilters replaces the constructor's empty dictionary, so a null
    /// argument leaves FieldFilterCollection null.
    /// </summary>
    public void InitForFuzzySearch(string projectPath, string projectConfigSetName, string dbName, string[] searchTerms, int maxResultRows, int serverInstance, Dictionary<string, string> fuzzySearchFilters, string ollPath)
    {
      ProjectPath = projectPath;
      ProjectConfigurationSetName = projectConfigSetName;
      TaskState = eTask.FuzzySearch;
      ServerInstance = serverInstance;
      Data = dbName;
      MaxResultRows = maxResultRows;
      DbData = new List<string[]>() { searchTerms };
      FieldFilterCollection = fuzzySearchFilters;
      OnlineLearningPath = ollPath;
    }

    /// <summary>
    /// Copies the flags, counts, tracking, metrics and data members, but not identity or outcome
    /// fields such as ProjectPath, XFolderPath, TaskState, GlobalDocumentID, ServerInstance,
    /// ReturnValue, ErrorCode or ErrorMessage. Because it is internal, only this assembly can merge
    /// tasks through it.
    /// </summary>
    internal void InternalCopyRequiredDataFrom(SchedulerTask oTask)
    {
      Classify = oTask.Classify;
      Extraction = oTask.Extraction;
      Validate = oTask.Validate;
      PageCount = oTask.PageCount;
      BatchModeState = oTask.BatchModeState;
      BatchStructureModified = oTask.BatchStructureModified;
      FolderFieldsModified = oTask.FolderFieldsModified;
      DocumentStructureModified = oTask.DocumentStructureModified;
      DocumentFieldsModified = oTask.DocumentFieldsModified;
      DocumentsClassChanged = oTask.DocumentsClassChanged;
      TrackActionItems = oTask.TrackActionItems;
      TrackingFilename = oTask.TrackingFilename;
      Metrics = oTask.Metrics;
      DbData = oTask.DbData;
      Data = oTask.Data;
      MaxResultRows = oTask.MaxResultRows;
    }

    [DataMember]
    public int GlobalDocumentID { get; set; }

    [DataMember]
    public string XFolderPath { get; set; }

    [DataMember]
    public eTask TaskState { get; set; }

    /// <summary>
    /// Only InitForCloseBatch and the copy paths set this.
    /// </summary>
    [DataMember]
    public eBatchCloseMode BatchModeState { get; set; }

    [DataMember]
    public string ProjectPath { get; set; }

    [DataMember]
    public string ProjectConfigurationSetName { get; set; }

    [DataMember]
    public bool Extraction { get; set; }

    [DataMember]
    public bool Classify { get; set; }

    [DataMember]
    public bool Validate { get; set; }

    [DataMember]
    public int ServerInstance { get; set; }

    [DataMember]
    public bool ReturnValue { get; set; }

    [DataMember]
    public int PageCount { get; set; }

    [DataMember]
    public bool BatchStructureModified { get; set; }

    [DataMember]
    public bool FolderFieldsModified { get; set; }

    [DataMember]
    public bool DocumentStructureModified { get; set; }

    [DataMember]
    public bool DocumentFieldsModified { get; set; }

    [DataMember]
    public bool DocumentsClassChanged { get; set; }

    [DataMember]
    public ProcessedInfo ProcessedInfo { get; set; }

    [DataMember]
    public bool TrackActionItems { get; set; }

    [DataMember]
    public string TrackingFilename { get; set; }

    [DataMember]
    public List<IMetrics> Metrics { get; set; }

    [DataMember]
    public string OnlineLearningPath { get; set; }

    /// <summary>
    /// Free-form payload whose meaning depends on TaskState: the caller's data string for
    /// PdfGeneration, the database name for FuzzySearch.
    /// </summary>
    [DataMember]
    public string Data { get; set; }

    /// <summary>
    /// For FuzzySearch, the first array holds the search terms.
    /// </summary>
    [DataMember]
    public List<string[]> DbData { get; set; }

    [DataMember]
    public int MaxResultRows { get; set; }

    [DataMember]
    public int CollectedExtractionSampleCount { get; set; }

    [DataMember]
    public int CollectedClassificationSampleCount { get; set; }

    [DataMember]
    public Dictionary<string, string> FieldFilterCollection { get; set; }
    
    [DataMember]
    public string ErrorMessage { get; set; }

    [DataMember]
    public eReturnCode ErrorCode { get; set; }
  }

  /// <summary>
  /// Scheduler-side task that adds session and queue bookkeeping; its four added properties carry
  /// no DataMember attribute.
  /// </summary>
  public class InternalSchedulerTask : SchedulerTask
  {
    public int TaskID { get; set; }
    public int SessionID { get; set; }
    public bool EmptyActivationCodes { get; set; }
    public bool HighPriority { get; set; }

    /// <summary>
    /// Builds on the base copy constructor, so the wrapped task's collections are shared with it,
    /// not duplicated.
    /// </summary>
    public InternalSchedulerTask(SchedulerTask oSchedulerTask, int iTaskID, int iSessionID, bool bEmptyActivationCodes, bool bHighPriority)
      : base(oSchedulerTask)
    {
      TaskID = iTaskID;
      SessionID = iSessionID;
      EmptyActivationCodes = bEmptyActivationCodes;
      HighPriority = bHighPriority;
    }

    /// <summary>
    /// Merges another task's flags, counts and data into this one, keeping TaskID, SessionID and
    /// the identity fields. ReturnValue, ErrorCode and ErrorMessage are not taken over.
    /// </summary>
    public void CopyRequiredFromTask(SchedulerTask oReturnTask)
    {
      InternalCopyRequiredDataFrom(oReturnTask);
    }
  }
}
