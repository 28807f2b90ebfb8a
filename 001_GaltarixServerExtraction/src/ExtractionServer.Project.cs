using System;
using System.Runtime.InteropServices;
using System.Threading;

using Galtarix.Cascade.Project;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Transformation.Product;
using CscXDocument = Galtarix.Cascade.XDoc.CscXDocument;
using MpsPageRecognizing = Galtarix.Memphis.Forms.MpsPageRecognizing;

namespace Galtarix.Server.Extraction
{
    /// <summary>
    /// The extraction server's project tasks: loading the project, its licence facts, and the automatic update of its
    /// dictionaries and local databases; and the recognizer's events.
    /// </summary>
    public partial class ExtractionServer
    {
        /// <summary>The document that the recognizer works on, for its rotation callback.</summary>
        private CscXDocument _xDoc;

        public void LoadProject(SchedulerTask schedulerTask)
        {
            RunLocked(() => _projectLoader.LoadProject(_metrics, schedulerTask, false));
        }

        /// <summary>The licence facts of the scheduler's process, taken over by this process.</summary>
        public void AssignLicenseInfo(LicenseInfo licenseInfo)
        {
            RunLocked(() =>
            {
                if (licenseInfo != null)
                {
                    LicenseInfoProvider.Initialize(licenseInfo.Value);
                }
            });
        }

        public void AutoUpdateDictionaries(SchedulerTask schedulerTask)
        {
            RunLocked(() =>
            {
                _projectLoader.LoadProject(_metrics, schedulerTask, false);
                _projectLoader.Project.Dictionaries.AutoUpdate();
            });
        }

        /// <summary>The project's local fuzzy databases are imported again where their source changed.</summary>
        public void AutoUpdateLocalDatabases(SchedulerTask schedulerTask)
        {
            RunLocked(() =>
            {
                _projectLoader.LoadProject(_metrics, schedulerTask, false);
                CscDatabases databases = _projectLoader.Project.Databases;
                for (int i = 0; i < databases.Count; i++)
                {
                    CscDatabase database = databases.ItemByIndex(i);
                    if (database.DatabaseType == CscDatabaseType.CscFUZZYLocalType)
                    {
                        _logger.LogExtractionProcess(LogLevel.Debug, _processId, "Updating local database: " + database.Name);
                        database.ImportDatabase(false);
                    }
                }
            });
        }

        /// <summary>
        /// Releases an engine object; one that reaches this process as a managed object (as the engine's stand-in
        /// hands its objects back under Mono) needs no release.
        /// </summary>
        private static void ReleaseComObject(object engineObject)
        {
            if (Marshal.IsComObject(engineObject))
            {
                Marshal.ReleaseComObject(engineObject);
            }
        }

        private void RunLocked(Action action)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                action();
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>The recognizer asks for profiles and reports rotations through its events.</summary>
        private void WireRecognizer(MpsPageRecognizing oldRecognizer, MpsPageRecognizing newRecognizer)
        {
            if (oldRecognizer != null)
            {
                oldRecognizer.OnGetRecogProfileByID -= pageRecognizing_OnGetRecogProfileByID;
                oldRecognizer.OnRotate -= pageRecognizing_OnRotate;
            }
            if (newRecognizer != null)
            {
                newRecognizer.OnGetRecogProfileByID += pageRecognizing_OnGetRecogProfileByID;
                newRecognizer.OnRotate += pageRecognizing_OnRotate;
            }
        }
    }
}
