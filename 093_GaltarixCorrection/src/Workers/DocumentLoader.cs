using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.Project;
using System.Reflection;
using System.Resources;


namespace Galtarix.Correction.Workers
{
    /// <summary>
    /// Internal loading mode
    /// </summary>
    public enum eDataFlow { PerField, PerDocument, Unordered };


    /// <summary>
    /// Alarm event signature
    /// </summary>
    public delegate void LoadAlarm(object sender, AlarmInfo e);

    /// <summary>
    /// Start event signature
    /// </summary>
    public delegate void StartEvent(object sender, AlarmInfo e);

    /// <summary>
    /// Empty event signature
    /// </summary>
    public delegate void EmptyEvent(object sender, AlarmInfo e);

    /// <summary>
    /// Documentloader
    /// </summary>
    public partial class DocumentLoader
    {
        /// <summary>
        /// eDataFlow
        /// </summary>
        private eDataFlow loadmode = eDataFlow.PerField;

        /// <summary>
        /// loadingthreads
        /// </summary>
        private List<Thread> loadingthreads = new List<Thread>();

        /// <summary>
        /// Alarms
        /// </summary>
        private List<Alarm> alarms = new List<Alarm>();

        /// <summary>
        /// STARTHRESHOLD_DEFAULT
        /// </summary>
        private int startthreshold = 10;

        /// <summary>
        /// _customnumberofthreads
        /// </summary>
        private int _customnumberofthreads = 1;

        /// <summary>
        /// List of usable fields
        /// </summary>
        private List<CscXDocField> fields = new List<CscXDocField>();

        /// <summary>
        /// List of possible DocFieldPairs
        /// </summary>
        private DocumentFieldPairs docfieldpairs = new DocumentFieldPairs();

        /// <summary>
        /// Resources
        /// </summary>
        private ResourceManager resMan = new ResourceManager("Galtarix.CorrectionWorkers.DocumentLoader_lng", typeof(ctlCorrection).Module.Assembly);

        /// <summary>
        /// m_bSupportHighAvailability
        /// </summary>
        private bool m_bSupportHighAvailability = true;

        /// <summary>
        /// m_nMaxRetrySeconds
        /// </summary>
        private int m_nMaxRetrySeconds = 10;

        /// <summary>
        /// m_nMilliSecondsBetweenTries
        /// </summary>
        private int m_nMilliSecondsBetweenTries = 100;

        /// <summary>
        /// CustomNumberOfThreads
        /// </summary>
        public int CustomNumberOfThreads
        {
            // Read by GetThreadNumber only when LoadThreading is Custom; the value is returned
            // unchecked, so zero or a negative count passes through.
            get { return _customnumberofthreads; }
            set { _customnumberofthreads = value; }
        }

        /// <summary>
        /// SetHASettings
        /// </summary>
        /// <param name="SupportHighAvailability"></param>
        /// <param name="MaxRetrySeconds"></param>
        /// <param name="MilliSecondsBetweenTries"></param>
        public void SetHASettings(bool SupportHighAvailability, int MaxRetrySeconds, int MilliSecondsBetweenTries)
        {
            // Each DocumentFieldPair receives these values when Load creates it, so pairs created
            // before a later call keep the earlier settings.
            m_bSupportHighAvailability = SupportHighAvailability;
            m_nMaxRetrySeconds = MaxRetrySeconds;
            m_nMilliSecondsBetweenTries = MilliSecondsBetweenTries;
        }

        /// <summary>
        /// Returns the DocumentFieldPairs, ordered if specified.
        /// </summary>
        public DocumentFieldPairs DocFields
        {
            get
            {
                // PerDocument and Unordered hand out the live collection that Load keeps adding
                // to, not a copy.
                if (loadmode == eDataFlow.PerDocument)
                {
                    return this.docfieldpairs;
                }
                else if (loadmode == eDataFlow.PerField)
                {
                    // OrderBy is a stable sort, so pairs with the same field name keep their load
                    // order. Each read builds a new sorted copy.
                    return new DocumentFieldPairs(docfieldpairs.OrderBy(f => f.Field.Name).ToList());
                }
                else
                {
                    return this.docfieldpairs;
                }
            }
        }

        /// <summary>
        /// Returns all fields of the loaded documents.
        /// </summary>
        public List<CscXDocField> Fields
        {
            get
            {
                int cnt;
                // Rebuilt from xdocs only when the list is empty. Otherwise this returns the list
                // Load fills, which holds every field of every loaded document, not just the
                // fields marked for correction.
                if (fields == null || fields.Count == 0)
                {
                    fields = new List<CscXDocField>();
                    foreach(var doc in from d in xdocs select new { FieldCollection = d.Fields })
					{
						for (cnt = 0; cnt < doc.FieldCollection.Count; cnt++)
                        {
                            fields.Add(doc.FieldCollection[cnt]);
                        }
					}
                }
                return fields;
            }
        }

        /// <summary>
        /// Notifies alarm
        /// </summary>
        public event LoadAlarm Alarm;

        /// <summary>
        /// Notifies start
        /// </summary>
        public event StartEvent ReadyToStart;

        /// <summary>
        /// Notifies Empty
        /// </summary>
        public event EmptyEvent OnNoFields;


        /// <summary>
        /// Alarms
        /// </summary>
        public List<Alarm> Alarms
        {
            get { return alarms;}
            set { alarms = value; }
        }

        /// <summary>
        /// XFolder
        /// </summary>
        public CscXFolder XFolder
        {
            get { return xfolder; }
            set
            {
                // The constructor assigns xfolder without this check, so only later assignments
                // are guarded.
                if (value == null)
                    throw new ArgumentNullException("XFolder", resMan.GetString("XFolderMsg"));
                xfolder = value;
            }
        }

        /// <summary>
        /// LoadThreading
        /// </summary>
        public eLoadThreading LoadThreading
        {
            get { return loadthreading; }
            set { loadthreading = value; }
        }


        /// <summary>
        /// Once pretty much all files are processed it notifies
        /// this is necessary for threading but must still fire
        /// when running in single-threaded-mode
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnCanStart(AlarmInfo e)
        {
            // Copying the delegate to a local means a handler removed after the null check cannot
            // leave a null to call.
            var handler = ReadyToStart;
            if (handler != null)
            {
                // Control.Invoke is synchronous, so a loading thread waits here until the UI
                // handler returns. On the UI thread the handler runs directly.
                if (original_thread.InvokeRequired)
                {
                    original_thread.Invoke(handler, this, e);
                }
                else
                {
                    handler(this, e);
                }
            }
        }

        /// <summary>
        /// Notifies about empty fieldpair collections
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnIsEmpty(AlarmInfo e)
        {
            var handler = OnNoFields;
            if (handler != null)
            {
                if (original_thread.InvokeRequired)
                {
                    original_thread.Invoke(handler, this, e);
                }
                else
                {
                    handler(this, e);
                }
            }
        }


        /// <summary>
        /// Converts eloadthreading to numeric valu
        /// </summary>
        private int GetThreadNumber(eLoadThreading mode)
        {
            switch (mode)
            {
                case eLoadThreading.SingleThread:
                    return 1;
                case eLoadThreading.NotThreaded:
                    // NotThreaded maps to zero threads, which differs from SingleThread.
                    return 0;
                case eLoadThreading.ProcessorCount:
                    return Environment.ProcessorCount;
                case eLoadThreading.HalfProcessors:
                    // Halves the processor count and rounds up: 4 processors give 2, 3 give 2, and
                    // 1 gives 1.
                    int cnt = Environment.ProcessorCount;
                    if (cnt % 2 != 0)
                    {
                        return (int)((double)cnt / 2) + 1;
                    }
                    else
                    {
                        return (int)((double)cnt / 2);
                    }
                case eLoadThreading.Custom:
                    return _customnumberofthreads;
                default:
                    return 1;
            }
            
        }



        /// <summary>
        /// Notifies about alarms
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnAlarm(AlarmInfo e)
        {
            // Same UI-thread marshalling as OnCanStart.
            LoadAlarm handler = Alarm;
            if (handler != null)
            {
                if (original_thread.InvokeRequired)
                {
                    original_thread.Invoke(handler, this, e);
                }
                else
                {
                    handler(this, e);
                }
            }
        }

        /// <summary>
        /// Startthreshold
        /// </summary>
        public int StartThreshold
        {
            // Compared against PercentLoaded to decide when ReadyToStart fires. Start resets it to
            // 100, so any value set beforehand is lost.
            get { return startthreshold; }
            set { startthreshold = value; }
        }

        /// <summary>
        /// XDocuments
        /// </summary>
        public List<CscXDocument> XDocs
        {
            get
            {
                // The lock covers only fetching the reference. Callers get the same list that Load
                // appends to under lock(xdocs).
                lock (xdocs)
                {
                    return xdocs;
                }
            }
        }

        /// <summary>
        /// Info
        /// </summary>
        public LoadInfo Info
        {
            get { return info; }
        }

        
        
    }
}
