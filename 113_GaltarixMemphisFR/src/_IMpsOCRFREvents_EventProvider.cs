/*
 * Exposes COM connection-point events from an OCR engine as ordinary .NET events. The provider
 * holds its source only through a weak reference. On the first subscription it looks up the
 * connection point for one event interface. Each add creates a sink helper, registers it with
 * Advise and keeps it in a list together with its cookie and the one delegate it carries. Each
 * remove finds the first helper holding that delegate, unregisters it, and releases the connection
 * point when no helpers remain. All accessors share the same list, connection point and lock, so
 * subscribers of different events count towards one shared teardown.
 */
namespace Galtarix.Memphis.FR
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// Every event follows the same add/remove pattern and differs only in which delegate field of
    /// the sink helper it sets and matches. The provider has no state of its own beyond the three
    /// fields below.
    /// </summary>
    internal sealed class _IMpsOCRFREvents_EventProvider : _IMpsOCRFREvents_Event, IDisposable
    {
        /// <summary>
        /// Holds one sink helper per subscription, across all event types. It is null before the
        /// first add and again after the last remove, and Init recreates it.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Serves as the "connected" flag: null means Init must run before the next Advise. It is
        /// reset to null only after the last helper has been removed.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Refers to the event source weakly, so this provider does not keep the source alive. Init
        /// needs the target to still exist.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// Only stores the source; no connection point is requested until something subscribes. The
        /// explicit cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer.
        /// </summary>
        public _IMpsOCRFREvents_EventProvider(object container)
        {
            this.m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer) container);
        }

        /// <summary>
        /// Called only inside a lock and only while m_ConnectionPoint is null. It asks the source
        /// for the connection point of the event interface, then starts a new, empty helper list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppCP = null;
            // This is the identifier of the outgoing event interface, built from its 16-byte form
            // and passed by ref to FindConnectionPoint.
            Guid riid = new Guid(new byte[] { 0xb3, 0x89, 0xec, 0xc5, 0xe4, 0xb8, 0xf4, 0x4b, 0x9a, 0xc1, 0x2c, 0x72, 0x68, 0x34, 0x49, 0xee });
            ((IConnectionPointContainer) this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = (IConnectionPoint) ppCP;
            // Creating the list here, rather than in the constructor, means that a full teardown
            // followed by a new add starts again from an empty list.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each add makes its own COM registration. Each remove undoes exactly one registration, if
        /// a matching one exists.
        /// </summary>
        public event _IMpsOCRFREvents_EndPageProcessingEventHandler EndPageProcessing
        {
            add
            {
                // All accessors of all events lock the same object. This keeps the list and the
                // connection point consistent while subscribers of different events come and go.
                lock (this)
                {
                    // The connection is made lazily, on the first add after construction or after
                    // the last helper was removed.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    // A new helper is created even if the same delegate is already subscribed.
                    // Adding one handler twice gives two helpers and two cookies.
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    // The cookie returned by Advise is the only handle Unadvise accepts, so it is
                    // stored on the helper it belongs to.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_EndPageProcessingDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    // The list is null when nothing is subscribed. Removing then, or removing a
                    // delegate that was never added, leaves all state unchanged.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // count is read before any removal. Because the loop breaks right after
                        // RemoveAt, the shifted indexes are never visited.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Helpers created for other events leave this field null and are
                            // skipped. Delegate Equals matches on the same target and method, so a
                            // newly created delegate for the same method still matches.
                            if ((helper.m_EndPageProcessingDelegate != null) && helper.m_EndPageProcessingDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count is the size before removal, so 1 means the list is now
                                // empty. For example, with OnProgress and OnWarning each
                                // subscribed once, removing one finds count 2 and keeps the
                                // connection. Removing the other finds count 1 and tears it down.
                                if (count == 1)
                                {
                                    // The connection point is released and both fields are cleared
                                    // together, so the next add runs Init again.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Only the first matching helper is removed. A handler added twice
                                // needs two removes before it is fully detached.
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_OnPageProcessedEventHandler OnPageProcessed
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the OnPageProcessed field is set on this helper. The helper therefore
                    // matches only removals made through the OnPageProcessed accessor.
                    helper.m_OnPageProcessedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // A delegate equal to one subscribed to a different event is not
                            // matched here, because each accessor compares only its own field.
                            if ((helper.m_OnPageProcessedDelegate != null) && helper.m_OnPageProcessedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_OnProgressEventHandler OnProgress
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // The helper is advised before its delegate is stored. Both steps run under
                    // the lock, so no remove can see a half-filled helper.
                    helper.m_OnProgressDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnProgressDelegate != null) && helper.m_OnProgressDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // The helper leaves the list before Unadvise runs. If Unadvise
                                // throws, the helper stays out of the list and the connection
                                // point is not released.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_OnWarningEventHandler OnWarning
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // As with the other events, each OnWarning subscription costs one Advise call
                    // on the shared connection point.
                    helper.m_OnWarningDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnWarningDelegate != null) && helper.m_OnWarningDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The teardown is shared. A last OnWarning remove releases the
                                // connection only if no helpers for other events are still listed.
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_ReportPercentageEventHandler ReportPercentage
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // ReportPercentage handlers are kept the same way. Three adds give three list
                    // entries and three cookies.
                    helper.m_ReportPercentageDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // The loop scans helpers in the order they were added, so the earliest
                            // matching ReportPercentage subscription is the one removed.
                            if ((helper.m_ReportPercentageDelegate != null) && helper.m_ReportPercentageDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_ReportRecognizedRectEventHandler ReportRecognizedRect
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the ReportRecognizedRect field is filled on this helper.
                    helper.m_ReportRecognizedRectDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_ReportRecognizedRectDelegate != null) && helper.m_ReportRecognizedRectDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Clearing the list makes later removes for any event return
                                    // early until something subscribes again.
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_ReportRecognizerTipEventHandler ReportRecognizerTip
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the ReportRecognizerTip field is filled on this helper.
                    helper.m_ReportRecognizerTipDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_ReportRecognizerTipDelegate != null) && helper.m_ReportRecognizerTipDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_StartPageProcessingEventHandler StartPageProcessing
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the StartPageProcessing field is filled on this helper.
                    helper.m_StartPageProcessingDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_StartPageProcessingDelegate != null) && helper.m_StartPageProcessingDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMpsOCRFREvents_TransformationMadeEventHandler TransformationMade
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMpsOCRFREvents_SinkHelper helper = new _IMpsOCRFREvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the TransformationMade field is filled on this helper, the last of the
                    // event fields set in this class.
                    helper.m_TransformationMadeDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMpsOCRFREvents_SinkHelper helper = (_IMpsOCRFREvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_TransformationMadeDelegate != null) && helper.m_TransformationMadeDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    // Releasing here drops the runtime's reference to the
                                    // connection point. The lookup is repeated by Init on the next
                                    // add.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Does not unadvise remaining helpers or touch the list or connection point directly. It
        /// only runs the finalization method and then takes the object off the finalization queue.
        /// </summary>
        public void Dispose()
        {
            // Finalize is protected on object, so it is reached through reflection with NonPublic
            // and Instance binding flags, then invoked on this instance with no arguments.
            typeof(object).GetMethod("Finalize", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(this, null);
            // Keeps the garbage collector from running finalization again for an object that
            // Dispose has already finalized.
            GC.SuppressFinalize(this);
        }
    }
}
