/*
 * Runs unassisted online training for line-item matching locators over a batch of documents.
 * InitBatch walks every base class and its subclasses and records one NeptuneProcessingInfo per
 * non-derived locator that has unassisted training switched on, including how many learning files
 * its folder already holds and its permanent document counter. ProcessDoc finds the learning files
 * that sit next to a document and carry its name, and moves them into the folder of the matching
 * locator after taking the write lock on the online-learning folder. DeinitBatch retrains each
 * recorded locator, incrementally or permanently depending on file counts, and then releases the
 * locks. InitBatch must run first, because every other call reads the project it stores.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.LineItemMatchingLocator;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.Logger;
using Galtarix.Transformation.Product;
using Galtarix.Transformation.Shared;

namespace Galtarix.Mailroom.NewSamples.Neptune
{
    /// <summary>
    /// Keeps per-batch state: the project and one processing info per trainable locator. One
    /// instance can serve several batches, because InitBatch replaces both.
    /// </summary>
    class NeptuneOnlineLearning
    {
        private const string NEPTUNE_PREFIX = "NEPTUNE";
        /// <summary>
        /// Set by InitBatch and read by nearly every method, so calls made before InitBatch hit a
        /// null project.
        /// </summary>
        private CscProject _project = null;
        const string NEPTUNE_LEARNING_FILE_EXT = "dcx";
        /// <summary>
        /// Guards the project's online-learning folder. A write lock is taken when the first
        /// document is moved and is held until ReleaseLockFiles; a read lock is taken only briefly
        /// while live model files are overwritten.
        /// </summary>
        private readonly Locker _locker;
        /// <summary>
        /// One entry per trainable locator of every class and subclass. ProcessDoc matches learning
        /// files against these entries, and DeinitBatch retrains each one.
        /// </summary>
        private List<NeptuneProcessingInfo> _neptuneProcessingInfos = new List<NeptuneProcessingInfo>();
        /// <summary>
        /// Receives level, source name and message. It is never null, because the constructor swaps
        /// a null argument for a no-op.
        /// </summary>
        readonly Action<LogLevels, string, string> _logFunc;


        public NeptuneOnlineLearning(Action<LogLevels, string, string> logFunc, TerminateWaitingSignal terminateWaitingSignal)
        {
            _locker = new Locker(NEPTUNE_PREFIX, terminateWaitingSignal);
            // A null logger becomes an empty lambda, so the rest of the class can call _logFunc
            // without checking it.
            _logFunc = logFunc ?? ((type, s, arg3) => { });
        }

        public  void  InitBatch(CscProject  project)
        {

            // Starts the list afresh so entries from an earlier batch or project do not carry over
            // into this one.
            _neptuneProcessingInfos = new List<NeptuneProcessingInfo>();
            _project = project;

            // BaseClasses is walked from 1 to Count, so it is indexed from one here, while
            // Locators below are indexed from zero.
            for (int n = 1; n <= _project.BaseClasses.Count; n++)
                AddClassToNeptuneProcessingInfos(_project.BaseClasses[n]);
        }

        /// <summary>
        /// Moves the learning files that the document left for the unassisted-training locators of its class into
        /// their learning folders (under the online-learning folder's write lock), as long as one of them still
        /// takes documents.
        /// </summary>
        public ProcessResult ProcessDoc(CscXDocInfo xDocInfo, OnlineLearningProcessingResult processingResult)
        {
            // Learning files whose locator index has no recorded entry get a null info and are
            // dropped here, so they stay where they are.
            var neptuneArchiveFiles = GetNeptuneProcessingInfosByXdocFilename(xDocInfo).Where(x => x.NeptuneProcessingInfo != null).ToList();
            if (neptuneArchiveFiles.Count == 0)
            {
                return ProcessResult.Ignore;
            }

            // Skips training only when every locator this document feeds has reached its permanent
            // limit with stop-on-max set.
            if (!ShouldNeptuneBeTrained(neptuneArchiveFiles))
            {
                // Tells the caller why the document was ignored, as against the plain no-files
                // case above, which leaves the flag alone.
                processingResult.LineItemMatchingLocatorDocCountReached = true;
                return ProcessResult.Ignore;
            }

            // Takes the lock only on the first document that really moves files; later documents
            // find it already held.
            TryToGetOlPathWriteLock();
            MoveNeptuneDocumentsToUnassistedTrainingPath(neptuneArchiveFiles);
            return ProcessResult.Ok;
        }

        public void DeinitBatch()
        {
            // Runs after every document of the batch was moved, so each locator sees all new
            // learning files at once.
            foreach(NeptuneProcessingInfo info in _neptuneProcessingInfos)
            {
                RebuildModelFile(info);
            }

            // Runs only after all rebuilds finish. If a rebuild throws, this call is skipped and
            // the caller has to call ReleaseLockFiles itself.
            ReleaseLockFiles();
        }

        /// <summary>
        /// Public so that error paths can give up any lock still held. Checking each lock first
        /// makes repeated calls harmless.
        /// </summary>
        public void ReleaseLockFiles()
        {
            if (_locker.HasWriteLock())
            {
                _locker.ReleaseWriteLock();
            }
            if (_locker.HasReadLock())
            {
                _locker.ReleaseReadLock();
            }
        }

        private void AddClassToNeptuneProcessingInfos(CscClass oClass)
        {
            for (int n = 0; n <= oClass.Locators.Count - 1; n++)
            {
                CscLocatorDef locDef = oClass.Locators[n];
                // Derived locators are skipped, and so are other locator types, because only a
                // non-derived line-item matching locator gets its own learning folder.
                if ((locDef.Derived == false) && (locDef.LocatorMethod is CscLineItemMatchingLocator))
                {
                    CscLineItemMatchingLocator lilocator = (CscLineItemMatchingLocator)locDef.LocatorMethod;
                    if (lilocator.UseUnassistedTraining)
                    {
                        // LocatorIndex is the zero-based position in oClass.Locators. Training
                        // later looks the locator up again by this index through get_ClassByID.
                        NeptuneProcessingInfo neptuneProcessingInfo = new NeptuneProcessingInfo
                        {
                            ClassID = oClass.ClassID,
                            LocatorIndex = n,
                            CacheSize = lilocator.CacheSize,
                            CacheStepSize = lilocator.CacheStepSize,
                            NeptuneBasePath = Path.Combine(_project.UATPath, _project.get_UATBaseName(oClass.ClassID, n))
                        };

                        // A missing folder counts as zero files. Training compares later counts
                        // against this baseline to decide whether a new cache step has filled.
                        int initialNeptuneFileCount = 0;
                        if (Directory.Exists(neptuneProcessingInfo.NeptuneBasePath))
                        {
                            initialNeptuneFileCount = Directory.GetFiles(neptuneProcessingInfo.NeptuneBasePath, "*." + NEPTUNE_LEARNING_FILE_EXT).Length;
                        }
                        neptuneProcessingInfo.InitialNeptuneFileCount = initialNeptuneFileCount;
                        neptuneProcessingInfo.MaxPermanentDocCount = lilocator.MaximumNumberOfDocs;
                        neptuneProcessingInfo.StopTrainingOnMaxDocCount = lilocator.StopTrainingAfterMaxNumOfDocs;
                        // Read from PMDocCounter.txt in the locator folder; a missing or
                        // unreadable file yields 0.
                        neptuneProcessingInfo.CurrentPermantDocCount = GetCurrentPermanentDocCount(neptuneProcessingInfo);
                        _neptuneProcessingInfos.Add(neptuneProcessingInfo);
                    }
                }
            }

            // Subclasses are fetched from 1 to Count through ItemByIndex, and each one is handled
            // recursively, so nested classes at any depth are recorded.
            for(int m = 1; m <= oClass.SubClasses.Count; m++)
            {
                CscClass subClass = oClass.SubClasses.ItemByIndex(m);
                AddClassToNeptuneProcessingInfos(subClass);
            }
        }

        private void MoveNeptuneDocumentsToUnassistedTrainingPath(IEnumerable<NeptuneArchiveFile> neptuneArchiveFiles)
        {
            foreach (NeptuneArchiveFile fileInfo in neptuneArchiveFiles)
            {
                var neptuneArchiveFile = fileInfo;
                string uatBase = _project.get_UATBaseName(neptuneArchiveFile.NeptuneProcessingInfo.ClassID, neptuneArchiveFile.NeptuneProcessingInfo.LocatorIndex);
                string destinationPath = Path.Combine(_project.UATPath, uatBase);
                // The folder may not exist yet for a locator that has never received a document.
                if (!Directory.Exists(destinationPath))
                {
                    HighAvailability.TryFileOperation(() => Directory.CreateDirectory(destinationPath));
                }
                // The name is chosen anew for every file, so several documents feeding the same
                // locator get distinct numbers.
                string destinationFilename = GetNextNeptuneArchiveFilename(destinationPath);
                // The file is moved, not copied, so it no longer sits next to the document and
                // will not be picked up again.
                HighAvailability.TryFileOperation(File.Move, neptuneArchiveFile.Filename, destinationFilename);
            }
        }

        private void TryToGetOlPathWriteLock()
        {
            if (!_locker.HasWriteLock())
            {
                // Throws before locking if the folder cannot be reached, so no lock is held on a
                // missing path.
                if (!PathChecker.AssertDirectoryExists(_logFunc, _project.OLPath, "CheckDSKBPaths"))
                {
                    throw new Exception(string.Format(OnlineLearningManager_lng.CouldNotAccessDirectory, _project.OLPath));
                }
                _locker.GetWriteLock(_project.OLPath);
                // GetWriteLock does not report failure itself, so HasWriteLock is checked
                // afterwards and a failure throws.
                if (!_locker.HasWriteLock())
                {
                    throw new Exception(string.Format(OnlineLearningManager_lng.CouldNotLockDirectory, _project.OLPath));
                }
            }
        }


        public static bool ShouldNeptuneBeTrained(List<NeptuneArchiveFile> vNeptuneArchiveFiles)
        {
            // True when any file's locator still takes documents. For example, a locator with
            // stop-on-max set at 500 of 500 blocks nothing if a second file belongs to a locator
            // that has stop-on-max off.
            return vNeptuneArchiveFiles.Any(x => x.NeptuneProcessingInfo.StopTrainingOnMaxDocCount == false || x.NeptuneProcessingInfo.CurrentPermantDocCount < x.NeptuneProcessingInfo.MaxPermanentDocCount);
        }

        private string GetNextNeptuneArchiveFilename(string path)
        {
            // Counts every file in the folder, not only learning files, as the first number to
            // try. With three files present the first candidate is "3.dcx", then "4.dcx" and so on
            // while a name is taken.
            int iStartNumber = Directory.GetFiles(path).Length;
            string filename = Path.Combine(path, string.Format("{0}." + NEPTUNE_LEARNING_FILE_EXT, iStartNumber));
            while (File.Exists(filename))
            {
                iStartNumber++;
                filename = Path.Combine(path, string.Format("{0}." + NEPTUNE_LEARNING_FILE_EXT, iStartNumber));
            }
            return filename;
        }

        private List<NeptuneArchiveFile> GetNeptuneProcessingInfosByXdocFilename(ICscXDocInfo oXDocInfo)
        {
            FileInfo fileInfo = new FileInfo(oXDocInfo.FileName);
            string xdocBaseFilename = Path.GetFileNameWithoutExtension(oXDocInfo.FileName);

            // get all neptune files 
            string searchfilter = string.Format("{0}_*." + NEPTUNE_LEARNING_FILE_EXT, xdocBaseFilename);
            string[] neptuneFiles = Directory.GetFiles(fileInfo.DirectoryName, searchfilter, SearchOption.TopDirectoryOnly);

            if(neptuneFiles.Length == 0)
            {
                return new List<NeptuneArchiveFile>();
            }

            // The document's extraction class chooses which recorded entries its learning files
            // can match; entries of other classes are never used.
            CscClass xdocClass = _project.get_ClassByName(oXDocInfo.ExtractionClass);
            int classID = xdocClass.ClassID;
            var neptuneProcessingInfos = GetNeptuneProcessingInfosByClassID(classID).ToList();
            var neptuneArchiveFiles = new List<NeptuneArchiveFile>();
            for (int n = 0; n <= neptuneFiles.Length - 1; n++)
            {
                string locatorNumber = Path.GetFileNameWithoutExtension(neptuneFiles[n]);
                // Strips the "<base name>_" prefix so the rest is the locator index: "inv42_3.dcx"
                // gives "3".
                locatorNumber = locatorNumber.Replace(xdocBaseFilename + "_", "");
                int nLocatorIndex = Convert.ToInt32(locatorNumber);
                // Null when no trainable locator of this class has that index; ProcessDoc filters
                // such files out.
                NeptuneProcessingInfo neptuneProcessingInfo = neptuneProcessingInfos.FirstOrDefault(x => x.LocatorIndex == nLocatorIndex);
                var neptuneArchiveFile = new NeptuneArchiveFile
                {
                    Filename = neptuneFiles[n],
                    NeptuneProcessingInfo = neptuneProcessingInfo
                };
                neptuneArchiveFiles.Add(neptuneArchiveFile);
            }
            return neptuneArchiveFiles;
        }

        private IEnumerable<NeptuneProcessingInfo> GetNeptuneProcessingInfosByClassID(int classId)
        {
            return _neptuneProcessingInfos.Where(x => x.ClassID == classId);
        }




        private void CopyPermanentModelToTemp(string tempModelPath, ref NeptuneProcessingInfo neptuneProcessingInfo)
        {
            string sBaseName = _project.get_UATBaseName(neptuneProcessingInfo.ClassID, neptuneProcessingInfo.LocatorIndex);

            string sModelFilename = string.Format("{0}.mod", sBaseName);
            // Permanent models live in the "PM" subfolder of the UAT path. Live models sit
            // directly in the UAT path.
            sModelFilename = System.IO.Path.Combine(System.IO.Path.Combine(_project.UATPath, "PM"), sModelFilename);

            string sDictFilename = string.Format("{0}.dct", sBaseName);
            sDictFilename = System.IO.Path.Combine(System.IO.Path.Combine(_project.UATPath, "PM"), sDictFilename);

            // The model and dictionary are copied only as a pair. If either is missing, the temp
            // model folder stays empty.
            if (System.IO.File.Exists(sModelFilename) & System.IO.File.Exists(sDictFilename))
            {
                HighAvailability.TryFileOperation(() => System.IO.File.Copy(sModelFilename, System.IO.Path.Combine(tempModelPath, string.Format("{0}.mod", sBaseName))));
                HighAvailability.TryFileOperation(() => System.IO.File.Copy(sDictFilename, System.IO.Path.Combine(tempModelPath, string.Format("{0}.dct", sBaseName))));
            }
        }

        private static FileInfo[] CopyPermanentTrainingDocsToTemp(string tempTrainingFilePath, ref NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            DirectoryInfo d = new DirectoryInfo(oNeptuneProcessingInfo.NeptuneBasePath);
            // This runs only when the folder holds more learning files than CacheSize, so the
            // resize below cuts the array down to its first CacheSize entries.
            FileInfo[] trainingFiles = d.GetFiles("*." + NEPTUNE_LEARNING_FILE_EXT);

            int nPermanentCount = oNeptuneProcessingInfo.CacheSize;
            Array.Resize<FileInfo>(ref trainingFiles, nPermanentCount);

            for (int n = 0; n <= trainingFiles.Length - 1; n++)
            {
                HighAvailability.TryFileOperation(File.Copy, trainingFiles[n].FullName, Path.Combine(tempTrainingFilePath, trainingFiles[n].Name));
            }

            // Afterwards the next step check starts from zero again; the files left over are
            // counted against a baseline of none.
            oNeptuneProcessingInfo.InitialNeptuneFileCount = 0; // no untrained files left
            return trainingFiles;
        }

        private void CopyNewModelToUat(string tempModelPath, ref NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            string sBaseName = _project.get_UATBaseName(oNeptuneProcessingInfo.ClassID, oNeptuneProcessingInfo.LocatorIndex);

            string sModelFilename = string.Format("{0}.mod", sBaseName);
            sModelFilename = System.IO.Path.Combine(tempModelPath, sModelFilename);

            string sDictFilename = string.Format("{0}.dct", sBaseName);
            sDictFilename = System.IO.Path.Combine(tempModelPath, sDictFilename);



            // If the rebuild did not leave both files in the temp folder, the live model is not
            // touched.
            if (System.IO.File.Exists(sModelFilename) & System.IO.File.Exists(sDictFilename))
            {
                // The read lock is held only while the live model files are overwritten. A copy
                // error is logged and rethrown, and the lock is still released.
                _locker.GetReadLock(_project.OLPath);
                if (!_locker.HasReadLock())
                {
                    _locker.ReleaseWriteLock();
                    throw new Exception(string.Format(OnlineLearningManager_lng.CouldNotLockDirectory, _project.OLPath));
                }
                try
                {
                    HighAvailability.TryFileOperation(() => System.IO.File.Copy(sModelFilename, System.IO.Path.Combine(_project.UATPath, string.Format("{0}.mod", sBaseName)), true));
                    HighAvailability.TryFileOperation(() => System.IO.File.Copy(sDictFilename, System.IO.Path.Combine(_project.UATPath, string.Format("{0}.dct", sBaseName)), true));
                }
                catch (Exception ex)
                {
                    _logFunc(LogLevels.logERROR, "CopyNewModelToUat", string.Format(OnlineLearningManager_lng.ErrorCopyingModelFile, ex.Message));
                    // As on the lock failure above, the write lock is given up before the throw.
                    _locker.ReleaseWriteLock();
                    throw;
                }
                finally
                {
                    _locker.ReleaseReadLock();
                }
            }
        }

        /// <summary>
        /// Unlike the live copy, this one runs without taking the read lock; it is called only from
        /// permanent training, right after the live model has been replaced.
        /// </summary>
        private void CopyNewModelToPermanent(string tempModelPath, ref NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            string sBaseName = _project.get_UATBaseName(oNeptuneProcessingInfo.ClassID, oNeptuneProcessingInfo.LocatorIndex);

            string sModelFilename = string.Format("{0}.mod", sBaseName);
            sModelFilename = System.IO.Path.Combine(tempModelPath, sModelFilename);

            string sDictFilename = string.Format("{0}.dct", sBaseName);
            sDictFilename = System.IO.Path.Combine(tempModelPath, sDictFilename);

            if (System.IO.File.Exists(sModelFilename) & System.IO.File.Exists(sDictFilename))
            {
                string sPermanentPath = System.IO.Path.Combine(_project.UATPath, "PM");
                if (!System.IO.Directory.Exists(sPermanentPath))
                {
                    // The PM folder is created on the first permanent training of any locator.
                    HighAvailability.TryFileOperation(() => System.IO.Directory.CreateDirectory(sPermanentPath));
                }

                HighAvailability.TryFileOperation(() => System.IO.File.Copy(sModelFilename, System.IO.Path.Combine(sPermanentPath, string.Format("{0}.mod", sBaseName)), true));
                HighAvailability.TryFileOperation(() => System.IO.File.Copy(sDictFilename, System.IO.Path.Combine(sPermanentPath, string.Format("{0}.dct", sBaseName)), true));
            }
        }

        private void SetCurrentPermanentDocCount(NeptuneProcessingInfo oNeptuneInfo)
        {
            // Write the file that keeps track of the permanent training documents used in Unassisted Training
            string doccounterFile = System.IO.Path.Combine(oNeptuneInfo.NeptuneBasePath, "PMDocCounter.txt");
            try
            {
                // The value is written in invariant culture, so it reads back the same on any
                // machine.
                int nCurrentCounter = oNeptuneInfo.CurrentPermantDocCount;

                StreamWriter oStream = System.IO.File.CreateText(doccounterFile);
                oStream.WriteLine(nCurrentCounter.ToString(CultureInfo.InvariantCulture));
                oStream.Close();
            }
            catch (Exception ex)
            {
                // Write errors are only logged. In that case the in-memory count is already
                // increased, but the file keeps its old value for the next batch.
                _logFunc(LogLevels.logERROR, "SetCurrentPermanentDocCount", "Error while writing permanent document counter: " + ex.Message);
            }
        }

        private int GetCurrentPermanentDocCount(NeptuneProcessingInfo oNeptuneInfo)
        {
            StreamReader stream = null;
            string doccounterFile = System.IO.Path.Combine(oNeptuneInfo.NeptuneBasePath, "PMDocCounter.txt");
            // A missing file means no permanent training has happened yet for this locator.
            if (!File.Exists(doccounterFile))
            {
                return 0;  // file dosen't exst yet.
            }

            try
            {
                stream = File.OpenText(doccounterFile);
                string sLine = stream.ReadLine();
                int nCounter = Convert.ToInt32(sLine);
                stream.Close();
                return nCounter;
            }
            catch (Exception ex)
            {
                // The stream may be null here, because opening the file itself can fail.
                if (stream != null)
                {
                    stream.Close();
                }
                _logFunc(LogLevels.logERROR, "GetCurrentPermanentDocCount", "Error while reading permanent document counter: " + ex.Message);
                // Errors are treated like a missing file: the count restarts at zero, and the
                // error is logged.
                return 0;
            }
        }

        private void RebuildModelFile(NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            NeptuneTrainingAction action = GetNeptuneTrainingAction(ref oNeptuneProcessingInfo);
            // Loops until no action is left, because one permanent round only takes CacheSize
            // files and may leave enough for another round.
            while (action != NeptuneTrainingAction.None)
            {
                if (action == NeptuneTrainingAction.Permanent)
                {
                    DoNeptunePermanentTraining(ref oNeptuneProcessingInfo);
                }

                if (action == NeptuneTrainingAction.Incremental)
                {
                    DoNeptuneIncrementalTraining(ref oNeptuneProcessingInfo);
                }

                // Each training step changes the file count or InitialNeptuneFileCount through the
                // ref parameter, which is what lets this loop end.
                action = GetNeptuneTrainingAction(ref oNeptuneProcessingInfo);
            }
        }

        private NeptuneTrainingAction GetNeptuneTrainingAction(ref NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            DirectoryInfo d = new DirectoryInfo(oNeptuneProcessingInfo.NeptuneBasePath);
            if (Directory.Exists(oNeptuneProcessingInfo.NeptuneBasePath))
            {
                int dcxFilesCount = d.GetFiles("*." + NEPTUNE_LEARNING_FILE_EXT).Length;
                // Permanent training wins when the folder holds more than CacheSize files. With
                // CacheSize 100, 105 files give Permanent.
                if (dcxFilesCount > oNeptuneProcessingInfo.CacheSize)
                {
                    return NeptuneTrainingAction.Permanent;
                }

                // Counts whole steps only. With CacheStepSize 10, a baseline of 25 files and 31
                // files now, the steps are 2 against 3, so Incremental is chosen.
                int currentStepDocs = Convert.ToInt32(Math.Floor(dcxFilesCount / (double)oNeptuneProcessingInfo.CacheStepSize));
                int initialStepDocs = Convert.ToInt32(Math.Floor(oNeptuneProcessingInfo.InitialNeptuneFileCount / (double)oNeptuneProcessingInfo.CacheStepSize));

                if (currentStepDocs > initialStepDocs)
                {
                    return NeptuneTrainingAction.Incremental;
                }
            }

            return NeptuneTrainingAction.None;
        }

        private void DoNeptuneIncrementalTraining(ref NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            //
            // GET CLASS AND LOCATOR OBJECTS
            //

            CscClass oClass = _project.get_ClassByID(oNeptuneProcessingInfo.ClassID);
            // The locator is found by the stored index, which assumes the class's locator list has
            // not changed since InitBatch.
            CscLineItemMatchingLocator lillocator = (CscLineItemMatchingLocator)oClass.Locators[oNeptuneProcessingInfo.LocatorIndex].LocatorMethod;

            //
            // PREPARE Temp Model
            //
            string sTempModelPath = Path.Combine(Path.GetTempPath(), _project.get_UATBaseName(oNeptuneProcessingInfo.ClassID, oNeptuneProcessingInfo.LocatorIndex));
            // Stale files from an earlier run would otherwise be mixed into the model or the
            // training documents.
            if (Directory.Exists(sTempModelPath))
            {
                Directory.Delete(sTempModelPath, true);
            }

            string sModelPath = Path.Combine(sTempModelPath, "model");
            Directory.CreateDirectory(sModelPath);
            CopyPermanentModelToTemp(sModelPath, ref oNeptuneProcessingInfo);

            //
            // PREPARE TEMP TRAINING DOCS
            //
            string sTrainingPath = Path.Combine(sTempModelPath, "docs");
            Directory.CreateDirectory(sTrainingPath);
            // Moves the baseline forward by the docs it copied, which ends the incremental round
            // in RebuildModelFile.
            int nTrainingFilesCount = CopyIncrementalTrainingDocsToTemp(sTrainingPath, ref oNeptuneProcessingInfo);

            //
            // REBUILD MODEL FILE
            //
            _logFunc(LogLevels.logINFORM, "DoIncrementalTraining", string.Format(OnlineLearningManager_lng.StartModelCreation, nTrainingFilesCount.ToString(CultureInfo.InvariantCulture)));
            // Rebuilds the model in sModelPath from the documents in sTrainingPath, starting from
            // the permanent model copied there, if one exists.
            lillocator.RebuildModel(sModelPath, sTrainingPath);

            // Only the live model changes. The PM copy and the learning files stay, so later
            // rounds build on them again.
            CopyNewModelToUat(sModelPath, ref oNeptuneProcessingInfo);


            //
            // CLEANUP
            //
            Directory.Delete(sTempModelPath, true);

            _logFunc(LogLevels.logINFORM, "DoIncrementalTraining", string.Format(OnlineLearningManager_lng.NewIncrementalModel, oClass.Name, lillocator.Name));
        }

        private static int CopyIncrementalTrainingDocsToTemp(string tempTrainingFilePath, ref NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            DirectoryInfo d = new DirectoryInfo(oNeptuneProcessingInfo.NeptuneBasePath);
            FileInfo[] trainingFiles = d.GetFiles("*." + NEPTUNE_LEARNING_FILE_EXT);

            // we have to clamp the number of docs to the cache step size so Icontent incremental training works
            int nTrainingDocsCount = trainingFiles.Length;

            int nStepsCount = Convert.ToInt32( Math.Floor((double)nTrainingDocsCount / (double)oNeptuneProcessingInfo.CacheStepSize));
            // With 37 files and a step size of 10, this gives 3 steps and 30 documents; the other
            // 7 wait for a later step.
            int nClampedDocsCount = nStepsCount * oNeptuneProcessingInfo.CacheStepSize;

            Array.Resize<FileInfo>(ref trainingFiles, nClampedDocsCount);

            for (int n = 0; n <= trainingFiles.Length - 1; n++)
            {
                HighAvailability.TryFileOperation(File.Copy, trainingFiles[n].FullName, Path.Combine(tempTrainingFilePath, trainingFiles[n].Name));
            }

            // Example: a baseline of 25 plus 30 clamped documents gives 55. That is 5 steps
            // against the 3 that are present, so the next check returns None.
            oNeptuneProcessingInfo.InitialNeptuneFileCount += nClampedDocsCount; // these docs were trained now

            return nClampedDocsCount;
        }

        private void DoNeptunePermanentTraining(ref NeptuneProcessingInfo oNeptuneProcessingInfo)
        {
            //
            // GET CLASS AND LOCATOR OBJECTS
            //

            CscClass oClass = _project.get_ClassByID(oNeptuneProcessingInfo.ClassID);
            CscLineItemMatchingLocator lillocator = (CscLineItemMatchingLocator)oClass.Locators[oNeptuneProcessingInfo.LocatorIndex].LocatorMethod;

            //
            // PREPARE Temp Model
            //
            string sTempModelPath = Path.Combine(Path.GetTempPath(), _project.get_UATBaseName(oNeptuneProcessingInfo.ClassID, oNeptuneProcessingInfo.LocatorIndex));
            if (Directory.Exists(sTempModelPath))
            {
                Directory.Delete(sTempModelPath, true);
            }

            string sModelPath = Path.Combine(sTempModelPath, "model");
            Directory.CreateDirectory(sModelPath);
            CopyPermanentModelToTemp(sModelPath, ref oNeptuneProcessingInfo);

            //
            // PREPARE TEMP TRAINING DOCS
            //
            string sTrainingPath = Path.Combine(sTempModelPath, "docs");
            Directory.CreateDirectory(sTrainingPath);
            // The returned array lists exactly the files that were trained, so the same files are
            // deleted and counted below.
            FileInfo[] trainingFiles = CopyPermanentTrainingDocsToTemp(sTrainingPath, ref oNeptuneProcessingInfo);

            //
            // REBUILD MODEL FILE
            //
            _logFunc(LogLevels.logINFORM, "DoPermanentTraining", string.Format(OnlineLearningManager_lng.StartModelCreation, trainingFiles.Length.ToString(CultureInfo.InvariantCulture)));
            lillocator.RebuildModel(sModelPath, sTrainingPath);

            CopyNewModelToUat(sModelPath, ref oNeptuneProcessingInfo);

            //
            // CREATE PERMANT MODEL
            //
            CopyNewModelToPermanent(sModelPath, ref oNeptuneProcessingInfo);

            //
            // CLEANUP
            //
            Directory.Delete(sTempModelPath, true);  // delete temporary files


            // Deleting the trained files drops the folder's count. With 105 files and CacheSize
            // 100, five remain for the next check.
            for (int n = 0; n <= trainingFiles.Length - 1; n++)
            {
                HighAvailability.TryFileOperation(File.Delete, trainingFiles[n].FullName);
            }

            // This count is what ShouldNeptuneBeTrained compares with MaxPermanentDocCount in
            // later batches, once it has been persisted below.
            oNeptuneProcessingInfo.CurrentPermantDocCount += trainingFiles.Length;
            SetCurrentPermanentDocCount(oNeptuneProcessingInfo); // Write the file that keeps track of the permanent training documents used in Unassisted Training
            _logFunc(LogLevels.logINFORM, "DoPermanentTraining", string.Format(OnlineLearningManager_lng.NewPermanentModel, oClass.Name, lillocator.Name));

        }
    }
}
