/*
 * Walks an XFolder tree depth-first and loads each document that has correction fields. Fields
 * whose names appear in that document's correction-field list become DocumentFieldPair objects,
 * collected in docfieldpairs. Progress lives in a LoadInfo: Total starts as the count of loadable
 * documents and is lowered when a document cannot be opened or yields no usable field, while
 * Loaded grows for each kept document. After each document the ready-to-start event and percent
 * alarms are checked, and after the last folder either the empty event or the 100-percent alarms
 * are raised. The fields doc_position, currentfolder and numfolders drive the walk, so Start
 * resets them before calling LoadAll.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.Project;
using System.Runtime.InteropServices;

namespace Galtarix.Correction.Workers
{
    /// <summary>
    /// Documentloader
    /// </summary>
    public partial class DocumentLoader
    {
        /// <summary>
        /// Control owning the UI thread
        /// </summary>
        private Control original_thread;
        /// <summary>
        /// The corresponding folder
        /// </summary>
        private CscXFolder xfolder;
        /// <summary>
        /// List of processesd xdocuments
        /// </summary>
        private List<CscXDocument> xdocs;
        /// <summary>
        /// Info
        /// </summary>
        private LoadInfo info;
        /// <summary>
        /// numfolders
        /// </summary>
        private int numfolders;
        /// <summary>
        /// currentfolder
        /// </summary>
        private int currentfolder;
        /// <summary>
        /// startalerted
        /// </summary>
        private bool startalerted = false; //ensure start is only being fired once!

        /// <summary>
        /// Document position
        /// </summary>
        private int doc_position = 0;

        /// <summary>
        /// Threading-mode
        /// </summary>
        private eLoadThreading loadthreading;

        /// <summary>
        /// The project
        /// </summary>
        private CscProject _correctionProject;

        /// <summary>
        /// ctor
        /// </summary>
        /// <param name="UIThread"></param>
        /// <param name="XFolder"></param>
        /// <param name="DocFieldList"></param>
        /// <param name="Project"></param>
        public DocumentLoader(Control UIThread, CscXFolder XFolder, List<DocumentFieldPair> DocFieldList, CscProject Project)
        {
            // DocFieldList is only checked for null here, and a null list throws before any state
            // is set.
            if (DocFieldList == null)
                throw new ArgumentNullException("DocFieldList", resMan.GetString("CollectionMsg"));
            this.xdocs = new List<CscXDocument>();
            this.original_thread = UIThread;
            this.xfolder = XFolder;
            _correctionProject = Project;
            // The project's loading order picks the loadmode that DocFields reads: csc_A2iA keeps
            // pairs in load order, csc_Instinct sorts them by field name, and any other order
            // leaves them as loaded. Project must be non-null because its settings are read here.
            if(_correctionProject.CorrectionSettings.LoadingOrder == CscCorrectionLoadOrder.csc_A2iA){
                loadmode = eDataFlow.PerDocument;
                return;
            }
            else if (_correctionProject.CorrectionSettings.LoadingOrder == CscCorrectionLoadOrder.csc_Instinct)
            {
                loadmode = eDataFlow.PerField;
                return;
            }
            else
            {
                loadmode = eDataFlow.Unordered;
                return;
            }
        }

        /// <summary>
        /// This can be used to start the loading of fieldpairs from the folder
        /// </summary>
        public void Start()
        {
            if (xfolder == null)
                throw new OperationCanceledException(resMan.GetString("XFolderMsg1"));

            // Aborts and forgets threads left in loadingthreads; any exception from Abort is
            // ignored so Start carries on.
            foreach (Thread t in loadingthreads)
            {
                try
                {
                    t.Abort();
                }
                catch { }
            }
            loadingthreads.Clear();
            // Total is the number of documents with at least one correction field across the root
            // and all nested folders.
            this.info = new LoadInfo(getNestedDocInfos(xfolder));
            // A threshold of 100 overrides any StartThreshold set before Start, so ready-to-start
            // waits until PercentLoaded reaches 100.
            this.StartThreshold = 100;
            doc_position = 0;
            // getNestedFoldersCount counts descendants only, so 1 adds the root. For a root with
            // children A and B, where A has one child, that gives 3 + 1 = 4, matching the number
            // of LoadAll calls.
            numfolders = 1 + getNestedFoldersCount(xfolder);
            currentfolder = 0;
            LoadAll(xfolder, ref info);
        }

        /// <summary>
        /// Loads all folders and fieldpairs
        /// </summary>
        /// <param name="childFolder"></param>
        /// <param name="info"></param>
        private void LoadAll(CscXFolder childFolder, ref LoadInfo info)
        {
            // Subfolders are loaded before the folder's own documents, so the root is the last
            // folder processed.
            for (int i = 0; i < childFolder.Folders.Count; i++)
            {
                LoadAll(childFolder.Folders[i], ref info);
            }
            // doc_position is the shared start index Load reads; resetting it here makes every
            // folder start at its first DocInfo.
            doc_position = 0;
            Load(childFolder, info);
            currentfolder++;
            // currentfolder reaches numfolders only after the root's Load, so this end-of-load
            // block runs once per Start.
            if (currentfolder >= numfolders)
            {
                lock (docfieldpairs)
                {
                    if (docfieldpairs.Count == 0)
                    {
                        // No folder produced any pair, so the empty event is raised instead of
                        // alarms.
                        DoIsEmptyAlert();
                    }
                    else
                    {
                        // Alarms match percentages exactly, so this final call gives any alarm set
                        // at 100 its chance to fire once loading is over.
                        CheckAlarms(100);
                    }
                }
            }
        }

        /// <summary>
        /// Returns the number of all DocInfos
        /// </summary>
        /// <param name="childFolder"></param>
        /// <returns></returns>
        private int getNestedDocInfos(CscXFolder childFolder)
        {
            int val = 0;
            for (int i = 0; i < childFolder.Folders.Count; i++)
            {
                val += getNestedDocInfos(childFolder.Folders[i]);
            }
            // Only counts documents listed directly in this folder; the recursive calls above add
            // the subfolders.
            val += getNumberOfDocsToLoad(childFolder.DocInfos);
            return val;
        }

        /// <summary>
        /// Gets the number of all containing folders
        /// </summary>
        /// <param name="childFolder"></param>
        /// <returns></returns>
        private int getNestedFoldersCount(CscXFolder childFolder)
        {
            int val = 0;
            for (int i = 0; i < childFolder.Folders.Count; i++)
            {
                val += getNestedFoldersCount(childFolder.Folders[i]);
            }
            // Adds the direct children, while the recursive calls add deeper levels; the folder
            // itself is not counted.
            val += childFolder.Folders.Count;
            return val;
        }

        /// <summary>
        /// getNumberOfDocsToLoad
        /// </summary>
        /// <param name="infos"></param>
        /// <returns></returns>
        public int getNumberOfDocsToLoad(CscXDocInfos infos)
        {
            int val = 0;
            for (int i = 0; i < infos.Count; i++)
            {
                // Uses the same rule Load applies when skipping documents, so Total agrees with
                // what Load actually processes.
                if (infos[i].CorrectionFieldsCount > 0)
                    val++;
            }
            return val;
        }        

        /// <summary>
        /// Loads the RACs in the specified folder
        /// </summary>
        /// <param name="xFolder"></param>
        /// <param name="info"></param>
        private void Load(object xFolder, object info)
        {
            // Both parameters are object-typed, so the casts throw if anything other than a
            // LoadInfo and a CscXFolder is passed.
            LoadInfo in_info = (LoadInfo)info;
            CscXFolder tmp_xfolder =(CscXFolder) xFolder;
            CscXDocInfos infos = tmp_xfolder.DocInfos;
            using (ComReleaser cr_infos = new ComReleaser(infos))
            {
                while (doc_position < infos.Count)  //doc_position increased later
                {
                    CscXDocInfo info_actual = infos[doc_position];
                    using (ComReleaser cr_info = new ComReleaser(info_actual))
                    {                        
                        int fieldscount = info_actual.CorrectionFieldsCount;
                        List<string> tmp_fields = new List<string>(); 

                        // Documents without correction fields were never counted in Total, so they
                        // are skipped without opening the XDocument.
                        if (fieldscount < 1)
                        {
                            doc_position++;
                            continue;
                        }

                        for (int i = 0; i < fieldscount; i++)
                        {
                            tmp_fields.Add(info_actual.get_CorrectionField(i));
                        }


                        CscXDocument actual_doc = null;
                        try
                        {
                            actual_doc = info_actual.XDocument;
                        }
                        catch (System.Exception e)
                        {
                            try
                            {
                                // Only a COMException with this code is handled. Any other
                                // exception type makes the cast fail and the original exception is
                                // rethrown. A COMException with another code is swallowed, and
                                // actual_doc stays null.
                                COMException comex = (COMException)e;
                                if (comex.ErrorCode == -2147479544)
                                {
                                    // Happens if XDoc is somehow gone: stop loading this folder.
                                    // The remaining loadable documents are removed from Total.
                                    lock (in_info)
                                    {
                                        // Example: with 5 infos, the current index 1, and only
                                        // infos 3 and 4 having correction fields, Total drops by 2
                                        // here and by 1 more for the current document below.
                                        for (int k = doc_position + 1; k < infos.Count; k++)
                                        {
                                            CscXDocInfo rest = infos[k];
                                            using (ComReleaser cr_rest = new ComReleaser(rest))
                                            {
                                                if (rest.CorrectionFieldsCount > 0)
                                                    in_info.Total--;
                                            }
                                        }
                                    }
                                    // Jumping to the last index makes the doc_position++ below end
                                    // this folder's loop after the current iteration.
                                    doc_position = infos.Count - 1;
                                }
                            }
                            catch
                            {
                                throw e;
                            }
                        }

                        #region createPossibleDocFieldPairs
                        // A document that could not be opened is taken out of Total, so
                        // PercentLoaded can still reach 100.
                        if (actual_doc == null)
                        {
                            lock (in_info)
                            {
                                in_info.Total--; //adjust info for alarm
                            }
                        }
                        else
                        {
                            // xdocs is locked because the XDocs property locks the same list.
                            lock (xdocs)
                            {
                                xdocs.Add(actual_doc);
                            }

                            bool dropped = false;
                            #region #2
                            var fields = actual_doc.Fields;
                            using (ComReleaser cr_fields = new ComReleaser(fields))
                            {
                                // Every field of the document goes into this.fields, not only
                                // those that become pairs.
                                lock (this.fields)
                                {
                                    for (int cnt = 0; cnt < fields.Count; cnt++)
                                    {
                                        this.fields.Add(fields[cnt]);
                                    }
                                }

                                lock (docfieldpairs)
                                {
                                    int not_usable = 0;
                                    for (int i = 0; i < fields.Count; i++)
                                    {
                                        var extractedClass = _correctionProject.get_ClassByName(actual_doc.ExtractionClass);
                                        try
                                        {
                                            bool ok = false;
                                            var field = fields[i];
                                            using (ComReleaser cr_field = new ComReleaser(field))
                                            {
                                                for (int j = 0; j < fieldscount; j++)
                                                {
                                                    // ok becomes true when the field's name is among the
                                                    // DocInfo's correction fields; the test does not
                                                    // depend on j.
                                                    if (tmp_fields.Contains(field.Name))
                                                    //If Field Not Selected Not Show Them
                                                    {
                                                        ok = true; break;
                                                    }
                                                }
                                                if (ok)
                                                {
                                                    // Each pair receives the document, the field, the
                                                    // extraction class and the document's UsrStatistics
                                                    // count. The HA settings are copied in at creation,
                                                    // so SetHASettings only affects pairs made after it
                                                    // is called.
                                                    DocumentFieldPair dpir = new DocumentFieldPair(actual_doc, fields[i], extractedClass, actual_doc.UsrStatistics.Count);
                                                    dpir.SetHASettings(this.m_bSupportHighAvailability, this.m_nMaxRetrySeconds, this.m_nMilliSecondsBetweenTries);
                                                    docfieldpairs.Add(dpir);
                                                }
                                                else
                                                {
                                                    not_usable++;
                                                }
                                            }
                                        }
                                        catch
                                        {
                                            // An exception while building a pair marks the field
                                            // as not usable instead of stopping the load.
                                            not_usable++;
                                        }
                                    }

                                    // A document is dropped only when it has fields and none is
                                    // usable; a document with zero fields still counts as loaded.
                                    if (not_usable > 0 && not_usable == fields.Count)
                                    {
                                        lock (in_info)
                                        {
                                            in_info.Total--; //adjust info for alarm
                                        }
                                        dropped = true;
                                    }
                                }
                            }
                            #endregion

                            // info is the same object as in_info, so this lock guards Loaded like
                            // the other Total updates.
                            lock (info)
                            {
                                if (!dropped)
                                    in_info.Loaded += 1;
                            }
                        }
                        #endregion

                        // Checked after every document; startalerted is never reset by Start, so
                        // this fires at most once per loader.
                        if (docfieldpairs.Count > 0 && in_info.PercentLoaded >= startthreshold && !startalerted)
                        {
                            DoCanStartAlert();
                        }


                        lock (alarms)
                        {
                            // Passes the current percentage, and only alarms whose Percent equals
                            // it exactly will fire.
                            CheckAlarms(in_info.PercentLoaded);
                        }

                        doc_position++;

                        // The folder is finished, and control returns to LoadAll for the next
                        // folder.
                        if (doc_position >= infos.Count)    //go to other folder
                        {
                            break;
                        }
                    }
                }    
            }
        }

        /// <summary>
        /// destructor
        /// </summary>
        ~DocumentLoader()
        {
            // Aborts any threads still listed when the loader is finalized.
            foreach (Thread t in loadingthreads)
            {
                t.Abort();
            }
            loadingthreads.Clear();
        }
        
        /// <summary>
        /// Checks which alarms have to fire based on the current percantage
        /// </summary>
        /// <param name="percent"></param>
        private void CheckAlarms(int percent)
        {
            Alarm a;
            // HasToFire returns one matching unfired alarm, and DoAlarmAlert marks it fired, so
            // the loop stops once all matches have fired. For example, two alarms at 50 and one at
            // 60, called with 50, give two iterations.
            while ((a = this.HasToFire(percent)) != null)
            {
                DoAlarmAlert(a);
            }
        }

        /// <summary>
        /// Checks which alarms have to fire based on the current percantage
        /// </summary>
        /// <param name="percent"></param>
        /// <returns></returns>
        private Alarm HasToFire(int percent)
        {
            // Returns the first match in list order, or null when none is left.
            foreach (Alarm a in this.alarms)
            {
                if (a.Percent == percent && !a.Fired)
                    return a;
            }
            return null;
        }

        /// <summary>
        /// firing the event
        /// </summary>
        private void DoCanStartAlert()
        {
            if (!startalerted)
            {
                // The flag is set before raising the event, so a call made from within the handler
                // cannot fire it again.
                AlarmInfo ai = new AlarmInfo(this.info.PercentLoaded);
                this.startalerted = true;
                OnCanStart(ai);
            }
        }

        /// <summary>
        /// Fires the isempty event
        /// </summary>
        private void DoIsEmptyAlert()
        {
            // Always reports 100, because this is raised only after every folder has been
            // processed.
            AlarmInfo ai = new AlarmInfo(100);
            OnIsEmpty(ai);
        }

        /// <summary>
        /// firing the event
        /// </summary>
        /// <param name="al"></param>
        private void DoAlarmAlert(Alarm al)
        {
            if (!al.Fired)
            {
                // The AlarmInfo carries info.PercentLoaded at firing time, not the alarm's own
                // Percent.
                AlarmInfo ai = new AlarmInfo(this.info.PercentLoaded);
                al.Fired = true;
                OnAlarm(ai);
            }
        }
    }
}
