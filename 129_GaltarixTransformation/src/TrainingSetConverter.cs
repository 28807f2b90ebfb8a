/*
 * Imports a training set from disk into an IDocumentSet. A CscFileDocSet loads the set's document
 * tree, and the tree is flattened into a list. Each document node's text or TIFF file is then
 * added under its class name and referenced in a subset named after the set file. Both public
 * entry points follow this flow and differ only in the representation they read and in which
 * dictClassSettings flag they set. Progress and file errors go out through static events whose
 * handlers steer the run by setting Cancel or Action. The ignore-all flag and dictClassSettings
 * travel by ref, so choices made during the run reach the caller.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

using Galtarix.Cascade.Project;
using Galtarix.Transformation.Interfaces;
using Galtarix.Cascade.ImageClassifier;

namespace Galtarix.Transformation {
    /// <summary>
    /// This class holds static menthods used to import a classic Project TraininingSet into
    /// an ImageClassifier DocumentSet.
    /// </summary>

    public class TrainingSetConverter
    {
        /// <summary>
        /// Minimum number of milliseconds between two progress events; ShowProgressDialog compares
        /// the elapsed time against it.
        /// </summary>
        private const int PROGRESS_EVENT_REFRESHING_RATE = 200;

        public delegate void ConversionProgressEventHandler(Transformation.EventArgs.ProgressEventArgs e);
        public delegate void ImportErrorEventHandler(Transformation.EventArgs.FileHandlingErrorEventArgs e);
        public delegate void DocSubSetEventHandler(Transformation.EventArgs.DocumentSubSetEventArgs e);
        /// <summary>
        /// These events are static, so a subscription applies to every conversion until it is
        /// removed, and all subscribers receive each event.
        /// </summary>
        public static event ImportErrorEventHandler ImportError;
        public static event ConversionProgressEventHandler ConversionProgress;

        /// <summary>
        /// The handler answers by setting Action on the same args object, which the caller inspects
        /// afterwards. Without subscribers the args come back unchanged.
        /// </summary>
        private static void OnRaiseFileSaveError(Transformation.EventArgs.FileHandlingErrorEventArgs e)
        {
            if (ImportError != null)
            { 
                ImportError(e); 
            }
        }

        private static void OnRaiseConversionProgress( Transformation.EventArgs.ProgressEventArgs e)
        {
            if(ConversionProgress != null)
            { 
                ConversionProgress(e); 
            }
        }

        /// <summary>
        /// This method converts a project trainingset into an Imageclassifier traninings/confirmation set.
        /// </summary>
        public static void ConvertTextTrainingSet(string baseDirDocSet, string learnSetBasePath, IDocumentSet docSet,
            CscProject project, ref bool bIgnoreAllErrors, ref Dictionary<string, Tuple<bool, bool>> dictClassSettings)
        {
            // Passes "txt" where the image conversion passes "tif"; Load then builds the tree that
            // the rest of the method walks.
            CscFileDocSet trainingSetLoader = new CscFileDocSetClass();
            trainingSetLoader.SetPathInfo(learnSetBasePath, "txt");
            trainingSetLoader.Load(baseDirDocSet);
            CscDocNode rootDoc = trainingSetLoader.RootDoc;

            // The progress total is the number of leaf nodes that carry a representation, counted
            // before any import starts.
            int documentsCount = GetDocCountInTrainingSet(rootDoc);

            // Starting the timer now makes the first progress event wait 200 ms, unless the first
            // document is also the last one.
            DateTime lastRefreshTriggered = DateTime.Now;

            FileInfo trainingDirInfo = new FileInfo(baseDirDocSet);

            // The subset name is the file name without its extension; for example,
            // "sets/Train.abc" gives "Train".
            string DocSubSetId = Path.GetFileNameWithoutExtension(trainingDirInfo.Name);

            IDocumentSubSet classifierSet = null;
            // Reusing an existing subset means a repeated conversion appends its documents to the
            // same subset.
            if (!docSet.GetDocumentSubSetNames().Contains(DocSubSetId))
            { 
                classifierSet = docSet.CreateDocumentSubSet(DocSubSetId);
            }
            else
            {
                classifierSet = docSet.GetDocumentSubSet(DocSubSetId);
            }

            // The root goes first, then its descendants in post-order, each child after its own
            // descendants. A root R with folder F holding A and B yields R, A, B, F.
            List<CscDocNode> docNodeList = new List<CscDocNode>() { rootDoc };
            CollectAllDocNodes(rootDoc, docNodeList);

            int currentTextDocCount = 0;
            for (int i = 0; i < docNodeList.Count; i++)
            {
                // False means the progress handler cancelled or an error handler chose
                // CleanupXDocuments or Cancel. The method then leaves without the final Save, so
                // nodes added since the last periodic save are not saved here.
                if (!ConvertTextFileDocNode(docNodeList[i], docSet, classifierSet, project,
                    ref bIgnoreAllErrors, ref currentTextDocCount, documentsCount, ref lastRefreshTriggered, dictClassSettings))
                { 
                    return; 
                }

                // The index counts every node, folders included, so saves happen at indices 100,
                // 200 and so on, not after every 100 imported files.
                if (i != 0 && (i % 100 == 0))
                { 
                    docSet.Save(true); 
                }
            }

            docSet.Save(true);
        }

        /// <summary>
        /// Recurses once per tree level and appends each child only after all of its own
        /// descendants.
        /// </summary>
        private static void CollectAllDocNodes(CscDocNode node, List<CscDocNode> docNodeList)
        {
            CscDocNodes nodeList = node.Subnodes;
            int nodeCount = nodeList.Count;
            for (int i = 0; i < nodeCount; i++)
            {
                CollectAllDocNodes(nodeList[i], docNodeList);
                docNodeList.Add(nodeList[i]);
            }
        }

        /// <summary>
        /// This method converts a project trainingset into an Imageclassifier traninings/confirmation set.
        /// </summary>
        public static void ConvertImageTrainingSet(string baseDirDocSet, string learnSetBasePath, Galtarix.Transformation.Interfaces.IDocumentSet docSet, 
            CscProject project, ref bool bIgnoreAllErrors, ref Dictionary<string, Tuple<bool, bool>> dictClassSettings)
        {
            CscFileDocSet trainingSetLoader = new CscFileDocSetClass();       
            trainingSetLoader.SetPathInfo(learnSetBasePath, "tif");
            trainingSetLoader.Load(baseDirDocSet);
            CscDocNode rootDoc = trainingSetLoader.RootDoc;

            int documentsCount = GetDocCountInTrainingSet(rootDoc);
            DateTime lastRefreshTriggered = DateTime.Now;

            FileInfo trainingDirInfo = new FileInfo(baseDirDocSet);
            // remove the extension to get the name for the docSubSet
            string docSubSetId = Path.GetFileNameWithoutExtension(trainingDirInfo.Name);

            IDocumentSubSet classifierSet = null;

            // only create docSubSet if it's not existing
            if (!docSet.GetDocumentSubSetNames().Contains(docSubSetId))
            { 
                classifierSet = docSet.CreateDocumentSubSet(docSubSetId);
            }
            else
            {
                classifierSet = docSet.GetDocumentSubSet(docSubSetId);
            }

            List<CscDocNode> docNodeList = new List<CscDocNode>() { rootDoc };
            CollectAllDocNodes(rootDoc, docNodeList);

            int progressCount = 0;
            for (int i = 0; i < docNodeList.Count; i++)
            {
                // ConvertImageDocNode sets Item2 of a class's entry where the text path sets
                // Item1, so a class can end up marked for text documents, images or both.
                if (!ConvertImageDocNode(docNodeList[i], docSet, classifierSet, project, 
                    ref bIgnoreAllErrors, ref progressCount, documentsCount, ref lastRefreshTriggered, dictClassSettings))
                { 
                    return; 
                }

                if (i != 0 && (i % 100 == 0))
                {
                    docSet.Save(true);
                }
            }
            docSet.Save(true);
        }

        /// <summary>
        /// Tries to open the text representation of doc and copies the representation file into docSet.
        /// </summary>
        private static bool ConvertTextFileDocNode(CscDocNode docNode, IDocumentSet docSet, IDocumentSubSet classifierSubSet, CscProject project,
            ref bool ignoreAllErrors, ref int progressCount, int documentsCount, ref DateTime lastRefreshTriggered, Dictionary<string, Tuple<bool, bool>> dictClassSettings)
        {
            #region Add each representation of doc into classifierSet

            // A node without representations is treated as a folder: it returns true without
            // touching the progress count.
            if (docNode.Representations.Count == 0)
            { 
                // skip folder
                return true; 
            }

            int defClassId = docNode.DefClassID;
            CscClass cscClass = null;

            // A DefClassID the project cannot resolve makes get_ClassByID throw. The document is
            // then skipped silently and not counted as progress, although GetDocCountInTrainingSet
            // included it in the total.
            try
            {
                cscClass = project.get_ClassByID(defClassId);
            }
            catch (Exception)
            {
                // do not import Doc because class is not existing
                // e.g. GENERIC_GENERIC deleted - there may be still training docs left
                return true;
            }

            // if progress count = every x doc -> fire progress event and check abort
            if (!ShowProgressDialog(++progressCount, documentsCount, ref lastRefreshTriggered))
            {
                return false;
            }

            bool repeatTrying = true;

            // The loop repeats only while a handler answers Retry, and the representation and its
            // path are read again on each pass.
            while (repeatTrying)
            {
                CscTextRepresentation repr = (CscTextRepresentation)docNode.GetRepresentation("Asci");
                string strRepr = repr.FileName;

                Transformation.EventArgs.FileHandlingErrorEventArgs errorArgs = null;

                // A missing file does not throw; instead it becomes error args carrying the
                // localized FileNotFound message with the path filled in.
                if (File.Exists(strRepr) == false)
                {
                    errorArgs = new Transformation.EventArgs.FileHandlingErrorEventArgs(strRepr, string.Format(DocumentSetException_lng.FileNotFound, strRepr),
                        FileErrorAction.IgnoreThisFile, FileOperation.Copy, false, false, false, false);
                }
                else
                {
                    try
                    {
                        string strClassname = cscClass.Name;
                        // The file is added under the class name, and the returned document is
                        // then referenced in the subset. A throw from either call, or from the
                        // dictClassSettings lookup, lands in the catch and is reported like a
                        // missing file. Every imported class name needs an existing
                        // dictClassSettings entry.
                        IDocument docsetDoc = docSet.AddFile(strRepr, strClassname, true);
                        classifierSubSet.AddReference(docsetDoc);
                        // Remember that there are documents for this class to be imported
                        if (dictClassSettings[strClassname].Item1 == false)
                            dictClassSettings[strClassname] = new Tuple<bool, bool>(true, dictClassSettings[strClassname].Item2);
                        repeatTrying = false;    
                    }
                    catch (Exception e)
                    {
                        errorArgs = new Transformation.EventArgs.FileHandlingErrorEventArgs(strRepr, e.Message,
                            FileErrorAction.IgnoreThisFile, FileOperation.Copy, false, false, false, false);
                    }
                }

                // With ignoreAllErrors set, no event is raised and the file is simply skipped.
                if (errorArgs != null)
                {
                    if(!ignoreAllErrors)
                    {
                        OnRaiseFileSaveError(errorArgs);

                        // An Action value outside these cases leaves repeatTrying true, so the
                        // same file is tried again, just as with Retry.
                        switch(errorArgs.Action)
                        {
                            case FileErrorAction.IgnoreThisFile:
                                repeatTrying = false;
                                break;
                            // Setting the ref flag makes every later node of this run, and the
                            // caller, skip errors without asking.
                            case FileErrorAction.IgnoreAllFiles:
                                repeatTrying = false;
                                ignoreAllErrors = true;
                                break;
                            case FileErrorAction.Retry:
                                repeatTrying = true;
                                break;
                            // Both CleanupXDocuments and Cancel end the run by returning false;
                            // this method does no cleanup itself.
                            case FileErrorAction.CleanupXDocuments:
                                //abort conversion
                                return false;
                            case FileErrorAction.Cancel:
                                //abort conversion
                                return false; 
                        }
                    }
                    else
                    {
                        repeatTrying = false;
                    }
                }
            }                        

            return true;

            #endregion
        }

        private static bool ConvertImageDocNode(CscDocNode docNode, IDocumentSet docSet, IDocumentSubSet classifierSubSet, CscProject project, 
            ref bool bIgnoreAllErrors, ref int progressCount, int documentsCount, ref DateTime lastRefreshTriggered, Dictionary<string, Tuple<bool, bool>> dictClassSettings)
        {
            #region Add each representation of doc into classifierSet

            if (docNode.Representations.Count == 0)
            { 
                // skip folder
                return true; 
            }

            int defClassId = docNode.DefClassID;
            
            CscClass cscClass = null;
            try
            {
                cscClass = project.get_ClassByID(defClassId);
            }
            catch (Exception)
            {
                // Same silent skip as in the text path when the class cannot be resolved; progress
                // is not counted.
                return true;
            }

            // if progress count = every x doc -> fire progress event and check abort
            if (!ShowProgressDialog(++progressCount, documentsCount, ref lastRefreshTriggered))
            {
                return false;
            }

            bool repeatTrying = true;

            while (repeatTrying)
            {
                // The "Tiff" representation is cast to CscTiffRepresentation, and its FileName
                // drives the checks below.
                CscTiffRepresentation tiffRepresentation = (CscTiffRepresentation)docNode.GetRepresentation("Tiff"); 
                string strRepr = tiffRepresentation.FileName;
                FileInfo reprInfo = new FileInfo(strRepr);
                // Files whose lower-cased extension does not contain "tif" are skipped without an
                // error event, after progress was already counted. ".TIFF" passes, ".jpg" does
                // not.
                if (!reprInfo.Extension.ToLower().Contains("tif"))
                {
                    return true;
                }

                Transformation.EventArgs.FileHandlingErrorEventArgs errorArgs = null;

                if (File.Exists(strRepr) == false)
                {
                    errorArgs = new Transformation.EventArgs.FileHandlingErrorEventArgs(strRepr, string.Format(DocumentSetException_lng.FileNotFound, strRepr),
                        FileErrorAction.IgnoreThisFile, FileOperation.Copy, false, false, false, false);
                }
                else
                {
                    try
                    {
                        string strClassname = cscClass.Name;
                        // The entry's Item2 marks that image documents exist for the class; it is
                        // only written when it is still false.
                        IDocument docsetDoc = docSet.AddFile(strRepr, cscClass.Name, true);
                        classifierSubSet.AddReference(docsetDoc);

                        // Remember that there are documents for this class to be imported
                        if (dictClassSettings[strClassname].Item2 == false)
                            dictClassSettings[strClassname] = new Tuple<bool, bool>(dictClassSettings[strClassname].Item1, true);
                        repeatTrying = false;
                    }
                    catch (Exception e)
                    {
                        errorArgs = new Transformation.EventArgs.FileHandlingErrorEventArgs(strRepr, e.Message,
                            FileErrorAction.IgnoreThisFile, FileOperation.Copy, false, false, false, false);
                    }
                }

                if (errorArgs != null)
                {
                    if(!bIgnoreAllErrors)
                    {
                        OnRaiseFileSaveError(errorArgs);

                        switch(errorArgs.Action)
                        {
                            case FileErrorAction.IgnoreThisFile:
                                repeatTrying = false;
                                break;
                            case FileErrorAction.IgnoreAllFiles:
                                repeatTrying = false;
                                bIgnoreAllErrors = true;
                                break;
                            case FileErrorAction.Retry:
                                repeatTrying = true;
                                break;
                            case FileErrorAction.CleanupXDocuments:
                                //abort conversion
                                return false;
                            case FileErrorAction.Cancel:
                                //abort conversion
                                return false; 
                        }
                    }
                    else
                    {
                        repeatTrying = false;
                    }
                }
            }                        

            return true;

            #endregion
        }

        /// <summary>
        /// Raises progress when more than 200 ms have passed since the last event, or when
        /// progressCount equals documentsCount. For documents arriving 150 ms and 250 ms after an
        /// event, only the second raises one. Returns false only when a handler set Cancel during
        /// that event.
        /// </summary>
        private static bool ShowProgressDialog(int progressCount, int documentsCount, ref DateTime lastRefreshTriggered)
        {
            TimeSpan span = DateTime.Now.Subtract(lastRefreshTriggered);
            if (span.TotalMilliseconds > TrainingSetConverter.PROGRESS_EVENT_REFRESHING_RATE || progressCount == documentsCount)
            {
                Transformation.EventArgs.ProgressEventArgs progressEventArgs = new Transformation.EventArgs.ProgressEventArgs(
                        progressCount, documentsCount, FileOperation.Add);
                OnRaiseConversionProgress(progressEventArgs);
                // The timer resets only when an event is actually raised, so skipped checks do not
                // push the next event back.
                lastRefreshTriggered = DateTime.Now;
                // if cancel is true the progress dialog was aborted (Memphis)
                if (progressEventArgs.Cancel)
                {
                    return false;
                }
            }    
            return true;
        }

        /// <summary>
        /// Counts leaves that have at least one representation; a root with neither subnodes nor
        /// representations gives 0. A node with subnodes is never counted itself, even if it holds
        /// representations, while the node converters still process it. progressCount and
        /// documentsCount therefore need not end up equal.
        /// </summary>
        private static int GetDocCountInTrainingSet(CscDocNode rootDocument)
        {
            int count = 0;
            // if rootdocument has no subnodes then count 1 and don't recurse
            if (rootDocument.Subnodes.Count == 0 && rootDocument.Representations.Count != 0)
            { 
                count = 1; 
            }
            else
            {
                for (int i = 0; i < rootDocument.Subnodes.Count; i++)
                {
                    count += GetDocCountInTrainingSet(rootDocument.Subnodes[i]);
                }
            }
            return count;
        }
    }
}
