/*
 * Loads one project per extraction process, holds it, and passes the project's requests outward
 * through events. LoadProject compares the task's project path (case-insensitively), configuration
 * set name and the file's UTC write time with what was last loaded. It tells the metrics its
 * decision and reloads only when one of these differs. A reload first raises LoadingProject and
 * unloads the old project through DeinitializeProject. The loaded project's OCR requests become
 * PerformOcr events, and its script batch's edits become action items while the latest LoadProject
 * call asked for tracking.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;

using Galtarix.Cascade.Project;
using Galtarix.Licensing;
using Galtarix.Mailroom.Common;
using Galtarix.Mailroom.Shared.Action;
using Galtarix.Server.Scheduler.Interface;
using CscXDocument = Galtarix.Cascade.XDoc.CscXDocument;

namespace Galtarix.Server.Extraction
{
    public class LogEventHandlerArgs : EventArgs
    {
        public LogEventHandlerArgs(LogLevel logLevel, string message)
        {
            LogLevel = logLevel;
            Message = message;
        }

        public LogLevel LogLevel { get; private set; }

        public string Message { get; private set; }
    }

    public class PerformOcrEventHandlerArgs : EventArgs
    {
        public PerformOcrEventHandlerArgs(CscXDocument xDocument, int pageIndex, int profileId)
        {
            XDocument = xDocument;
            PageIndex = pageIndex;
            ProfileId = profileId;
        }

        public CscXDocument XDocument { get; private set; }

        public int PageIndex { get; private set; }

        public int ProfileId { get; private set; }
    }

    /// <summary>
    /// The project of an extraction process: loaded for a task when the task names another project, configuration set
    /// or a newer project file, else the loaded one is used again. While a task tracks action items, the edits that
    /// the project's script makes to the batch are recorded.
    /// </summary>
    public class ProjectLoader : IDisposable
    {
        /// <summary>
        /// These three fields record what the current Project was loaded from, and the next
        /// LoadProject compares its task against them.
        /// </summary>
        private string _projectPath;
        private string _configurationSetName;
        private DateTime _projectFileTime;
        /// <summary>
        /// Set on every LoadProject call, including calls that keep the loaded project, so the
        /// script batch handlers wired at load time follow the latest call's choice.
        /// </summary>
        private bool _trackActionItems;
        private CscScriptBatch _scriptBatch;

        public event EventHandler LoadingProject;

        public event EventHandler<LogEventHandlerArgs> Log;

        public event EventHandler<PerformOcrEventHandlerArgs> PerformOcr;

        public string KnwBaseLicString { get; set; }

        public CscProject Project { get; private set; }

        /// <summary>The project's licence check, made once per loaded project.</summary>
        public ToolkitLicensing ToolkitLicensing { get; set; }

        /// <summary>
        /// Filled only while tracking is on. ResetActionItems swaps in a new list instead of
        /// clearing this one, so a list a caller already holds keeps its items.
        /// </summary>
        public List<ActionItem> ActionItems { get; private set; } = new List<ActionItem>();

        public void ResetActionItems()
        {
            ActionItems = new List<ActionItem>();
        }

        public void LoadProject(List<IMetrics> metrics, SchedulerTask task, bool trackActionItems)
        {
            _trackActionItems = trackActionItems;
            // Example: the same path differing only in letter case, with the same configuration
            // set and the same write time, gives reload false and keeps the project. Saving the
            // file changes its write time and forces a reload.
            DateTime fileTime = File.GetLastWriteTimeUtc(task.ProjectPath);
            bool reload = Project == null
                || !string.Equals(_projectPath, task.ProjectPath, StringComparison.OrdinalIgnoreCase)
                || _configurationSetName != task.ProjectConfigurationSetName
                || _projectFileTime != fileTime;
            // The metrics get the reload decision even when nothing is reloaded; a null metrics
            // list skips them.
            if (metrics != null)
            {
                metrics.SetProjectReloaded(reload);
            }
            if (!reload)
            {
                return;
            }

            // Raised before the old project is released, so handlers still see the old Project.
            LoadingProject?.Invoke(this, EventArgs.Empty);
            DeinitializeProject();
            OnLog(LogLevel.Info, string.Format("Loading project: {0} (configuration set: {1})", task.ProjectPath, task.ProjectConfigurationSetName));
            Stopwatch stopwatch = Stopwatch.StartNew();
            CscProject project = new CscProjectClass();
            string error = null;
            // On failure the old project is already unloaded and Project stays null, so the next
            // call loads again.
            if (!HAFileOperations.HA_LoadProject(ref project, task.ProjectPath, ref error))
            {
                throw new Exception(string.Format("Loading project {0} failed: {1}", task.ProjectPath, error));
            }
            // A null or empty name leaves the active set as loaded. The name is still stored, and
            // null and empty compare unequal with !=, so switching between them forces a reload.
            if (!string.IsNullOrEmpty(task.ProjectConfigurationSetName))
            {
                project.SetActiveConfigurationSet(task.ProjectConfigurationSetName);
            }
            project.PerformOCROnDemand += Project_PerformOCROnDemand;
            Project = project;
            _projectPath = task.ProjectPath;
            _configurationSetName = task.ProjectConfigurationSetName;
            _projectFileTime = fileTime;
            // The action-item handlers go onto each newly loaded project's script batch.
            TrackScriptBatch(project.ScriptBatch);
            if (metrics != null)
            {
                metrics.SetProjectLoadingTime(stopwatch.Elapsed);
            }
            OnLog(LogLevel.Info, string.Format("Project loaded in {0} ms", stopwatch.ElapsedMilliseconds));
        }

        public void DeinitializeProject()
        {
            if (Project == null)
            {
                return;
            }
            OnLog(LogLevel.Debug, "Unloading project: " + _projectPath);
            Project.PerformOCROnDemand -= Project_PerformOCROnDemand;
            // Only a COM object is released; a managed project object has nothing to release.
            if (Marshal.IsComObject(Project))
            {
                Marshal.ReleaseComObject(Project);
            }
            // Clearing Project is enough to force the next LoadProject to reload, even though the
            // configuration set name and the file time are kept.
            Project = null;
            _scriptBatch = null;
            _projectPath = null;
            // The licence check belongs to the loaded project, so it goes with it.
            ToolkitLicensing = null;
        }

        public void Dispose()
        {
            DeinitializeProject();
        }

        private void OnLog(LogLevel logLevel, string message)
        {
            Log?.Invoke(this, new LogEventHandlerArgs(logLevel, message));
        }

        /// <summary>OCR that the project asks for, with the page recognition profile of the document's class.</summary>
        private void Project_PerformOCROnDemand(CscXDocument pXDoc, int PageNr)
        {
            // An empty class name, or a lookup that returns null, gives profile id -1 in the
            // event.
            CscClass documentClass = string.IsNullOrEmpty(pXDoc.ExtractionClass) ? null : Project.get_ClassByName(pXDoc.ExtractionClass);
            PerformOcr?.Invoke(this, new PerformOcrEventHandlerArgs(pXDoc, PageNr, documentClass == null ? -1 : documentClass.PageRecogProfileId));
        }

        private void Track(ActionItem actionItem)
        {
            // Handlers stay attached either way; the flag decides whether an edit is recorded.
            if (_trackActionItems)
            {
                ActionItems.Add(actionItem);
            }
        }

        /// <summary>Each edit of the batch through the project's script batch becomes an action item.</summary>
        private void TrackScriptBatch(CscScriptBatch scriptBatch)
        {
            _scriptBatch = scriptBatch;
            // Page arrays arrive by ref and are copied into a List, and a null array gives a null
            // list. OnCopyPageToNewDocument is recorded as a plain CopyPageAction, and
            // OnMergeDocument drops its external id.
            scriptBatch.OnAddDocument += (string docId, ref string[] pages) => Track(new AddDocumentAction(docId, pages?.ToList()));
            scriptBatch.OnAddPage += (pageId, docId) => Track(new AddPageAction(pageId, docId));
            scriptBatch.OnCopyPage += (orgId, newId, docId) => Track(new CopyPageAction(orgId, newId, docId));
            scriptBatch.OnCopyPageToNewDocument += (orgId, newId, docId) => Track(new CopyPageAction(orgId, newId, docId));
            scriptBatch.OnCopyDocument += (string orgId, string newId, ref string[] pages) => Track(new CopyDocumentAction(orgId, newId, pages?.ToList()));
            scriptBatch.OnSplitDocument += (string orgId, string newId, ref string[] pages) => Track(new SplitDocumentAction(orgId, newId, pages?.ToList()));
            scriptBatch.OnMergeDocument += (string removedId, int externalId, string remainingId, ref string[] pages) => Track(new MergeDocumentAction(removedId, remainingId, pages?.ToList()));
            scriptBatch.OnMovePage += (pageId, docId) => Track(new MovePageAction(pageId, docId));
            scriptBatch.OnMoveDocument += (string docId, ref string[] pages) => Track(new MoveDocumentAction(docId, pages?.ToList()));
            scriptBatch.OnDeletePage += (pageId, docId) => Track(new DeletePageAction(pageId, docId));
            scriptBatch.OnDeleteDocument += (string docId, ref string[] pages) => Track(new DeleteDocumentAction(docId, pages?.ToList()));
            scriptBatch.OnRotatePage += (pageId, docId) => Track(new RotatePageAction(pageId, docId));
            // Class changes carry only the document id and, for OnClassChanged, the new class
            // name.
            scriptBatch.OnClassChanged += (docId, className) => Track(new ChangeClassAction(docId, className));
            scriptBatch.OnAcceptSuggestedClass += docId => Track(new AcceptSuggestedClassAction(docId));
            scriptBatch.OnChangeConfidentClass += docId => Track(new ChangeConfidentClassAction(docId));
            scriptBatch.OnChangeSuggestedClass += docId => Track(new ChangeSuggestedClassAction(docId));
        }
    }
}
