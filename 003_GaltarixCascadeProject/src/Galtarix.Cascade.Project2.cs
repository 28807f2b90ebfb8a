/*
 * Connects a COM object's event source to .NET delegates. The provider wraps an object that must
 * be a connection-point container. On the first subscription it looks up one outgoing event
 * interface by a fixed GUID. For every add_ call it advises a new sink helper that holds that
 * single delegate and the cookie Advise returned. The remove_ methods find the first helper whose
 * field for that event equals the given delegate and unadvise its cookie; they release the shared
 * connection point only when that helper was the last one, so a later add_ starts over through
 * Init. Every add_, remove_ and Dispose locks on the provider instance. The second class is a sink
 * for the file-doc-set interface that forwards each incoming call to whichever delegate field is
 * set.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{
    
    
    /// <summary>
    ///_ICscScriptProjectEvents_EventProvider
    /// </summary>
    internal sealed partial class _ICscScriptProjectEvents_EventProvider : _ICscScriptProjectEvents_Event, System.IDisposable
    {
        
        /// <summary>
        ///m_ConnectionPointContainer
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        ///m_aEventSinkHelpers
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        ///m_ConnectionPoint
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        ///Init
        /// </summary>
        private void Init()
        {
            // Called from each add_ method shown here when m_ConnectionPoint is null, while that
            // method already holds the instance monitor. It resolves the connection point and
            // starts an empty helper list.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // The Guid(byte[]) constructor needs exactly 16 bytes and reads them in Guid's own
            // byte layout. The resulting identifier names the outgoing interface that
            // FindConnectionPoint requests below.
            System.Guid tmpEventGuid = new System.Guid(new byte[] {
                        119, 
                        29, 
                        89, 
                        243, 
                        206, 
                        56, 
                        3, 
                        79, 
                        170, 
                        231, 
                        193, 
                        6, 
                        215, 
                        122, 
                        208, 
                        176});
            // FindConnectionPoint asks the container for the connection point of that interface.
            // Through the ComTypes declaration, a failing HRESULT surfaces as an exception, which
            // leaves m_ConnectionPoint null so the next add_ tries Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpEventGuid, out tmpConnectionPoint);
            // The out value becomes the single connection point that every helper on this provider
            // is advised on, whatever event the helper was created for.
            m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(tmpConnectionPoint));
            // The list is created only after the lookup succeeds and is replaced on every Init.
            // After the last helper is removed and both fields are nulled, a new subscription
            // therefore starts from an empty list.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        ///add_BeforeClassifyXDoc
        /// </summary>
        public void add_BeforeClassifyXDoc(_ICscScriptProjectEvents_BeforeClassifyXDocEventHandler EventSink)
        {
            // Locks on this instance, the same monitor Dispose takes with lock(this). The null
            // check, Init and the list update therefore cannot interleave with another add_,
            // remove_ or Dispose on this provider.
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null connection point means either nothing was subscribed yet or the last
                // helper was removed or disposed. Init re-resolves it, so each of those states can
                // accept new handlers.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                // Each handler gets its own helper and its own Advise call. Subscribing three
                // handlers, to the same event or to different ones, opens three connections with
                // three cookies.
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                // Advise registers the helper with the event source and returns the cookie that
                // Unadvise later needs. If it throws, the helper is never added to the list and
                // the finally block still releases the lock.
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                // The cookie is kept on the helper so that remove_ and Dispose can undo exactly
                // this registration and no other.
                EventSinkHelper.m_dwCookie = tmpCookie;
                // Only this one delegate field is set on the new helper. remove_BeforeClassifyXDoc
                // matches on this field alone, so helpers made by the other add_ methods are
                // passed over in its search.
                EventSinkHelper.m_BeforeClassifyXDocDelegate = EventSink;
                // The list keeps subscription order. Because remove_ scans from the front, when
                // the same delegate was added twice, the older registration is undone first.
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_BeforeClassifyXDoc
        /// </summary>
        public void remove_BeforeClassifyXDoc(_ICscScriptProjectEvents_BeforeClassifyXDocEventHandler EventSink)
        {
            // Takes the same instance monitor as the add_ methods and Dispose, so no other member
            // of this class changes the list while it is scanned and shortened.
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null list means nothing was ever subscribed, or the last helper was already
                // removed or disposed. Removing a handler in that state does nothing rather than
                // throwing.
                if ((m_aEventSinkHelpers != null))
                {
                    // The count is read once, before any removal, and covers helpers for every
                    // event type, not only this one. The size check after Unadvise depends on both
                    // facts.
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    // The guard plus do-while forms an ordinary forward loop from index 0 that is
                    // skipped entirely when the list is empty.
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            // Every entry can be cast to the sink helper type because the add_
                            // methods are the only code shown that adds to this list.
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Delegate equality compares target and method, so a handler rebuilt
                            // from the same instance method still matches. A helper whose field
                            // for this event is null was created for a different event and is
                            // skipped.
                            if (((EventSinkHelper.m_BeforeClassifyXDocDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_BeforeClassifyXDocDelegate.Equals(EventSink)))))
                            {
                                // The entry is removed before Unadvise, and only for the first
                                // match. A delegate subscribed twice therefore needs two remove_
                                // calls.
                                m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise uses the cookie from this helper's own Advise call, so
                                // it ends only that one connection.
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                // The size was read before RemoveAt, so a value above 1 means
                                // other helpers remain and the shared connection point is kept.
                                // For example, with 3 helpers and a match at index 1, the list
                                // drops to 2 and the method leaves here.
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                // Reached only when the list held exactly this one helper. The
                                // connection point's runtime callable wrapper is released and both
                                // fields are cleared, so the next add_ runs Init again and Dispose
                                // finds nothing to do.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_AfterClassifyXDoc
        /// </summary>
        public void add_AfterClassifyXDoc(_ICscScriptProjectEvents_AfterClassifyXDocEventHandler EventSink)
        {
            // Follows the same steps as add_BeforeClassifyXDoc. Its helpers share the one list and
            // the one connection point with every other event on this provider.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                // Only m_AfterClassifyXDocDelegate is set on this helper, and that is the field
                // remove_AfterClassifyXDoc compares against.
                EventSinkHelper.m_AfterClassifyXDocDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_AfterClassifyXDoc
        /// </summary>
        public void remove_AfterClassifyXDoc(_ICscScriptProjectEvents_AfterClassifyXDocEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // Example: one BeforeClassifyXDoc handler and one AfterClassifyXDoc handler
                    // give a count of 2. Removing this event's handler then takes the break below,
                    // and the connection point stays open for the other handler.
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            if (((EventSinkHelper.m_AfterClassifyXDocDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_AfterClassifyXDocDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                // With a count of 1 this falls through and releases the connection
                                // point. A count of 0 never gets here, because the guard above
                                // skips the loop.
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_BeforeClassifyImage
        /// </summary>
        public void add_BeforeClassifyImage(_ICscScriptProjectEvents_BeforeClassifyImageEventHandler EventSink)
        {
            // Monitor.Enter sits outside the try, so the Exit in finally runs only when the lock
            // was actually taken.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                // Advise happens before the helper enters the list. A failed Advise therefore
                // leaves no list entry whose cookie would later be handed to Unadvise.
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                EventSinkHelper.m_BeforeClassifyImageDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_BeforeClassifyImage
        /// </summary>
        public void remove_BeforeClassifyImage(_ICscScriptProjectEvents_BeforeClassifyImageEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // A handler that was never added, or was already removed, finds no
                            // match. The loop then runs to the end and the method returns without
                            // changing anything.
                            if (((EventSinkHelper.m_BeforeClassifyImageDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_BeforeClassifyImageDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                // ReleaseComObject decrements the reference count of the runtime
                                // callable wrapper for the connection point. The field is nulled
                                // right after, so no later call on this provider goes through the
                                // released wrapper.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_AfterClassifyImage
        /// </summary>
        public void add_AfterClassifyImage(_ICscScriptProjectEvents_AfterClassifyImageEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // After the last handler of any event has been removed, m_ConnectionPoint is null
                // again at this point. This call then performs a fresh lookup with a new empty
                // list.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                EventSinkHelper.m_AfterClassifyImageDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_AfterClassifyImage
        /// </summary>
        public void remove_AfterClassifyImage(_ICscScriptProjectEvents_AfterClassifyImageEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Helpers created by the add_ methods for other events have a null
                            // field here, so only AfterClassifyImage subscriptions are candidates.
                            if (((EventSinkHelper.m_AfterClassifyImageDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_AfterClassifyImageDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                // The count tested here is the whole list before removal. Removing
                                // an image handler while, for example, a text handler is still
                                // subscribed keeps the connection point.
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_BeforeClassifyText
        /// </summary>
        public void add_BeforeClassifyText(_ICscScriptProjectEvents_BeforeClassifyTextEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                // The cookie variable starts at 0 only to satisfy definite assignment; Advise
                // overwrites it through the out parameter when it succeeds.
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                EventSinkHelper.m_BeforeClassifyTextDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_BeforeClassifyText
        /// </summary>
        public void remove_BeforeClassifyText(_ICscScriptProjectEvents_BeforeClassifyTextEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // The comparison goes through Equals on the stored delegate, so
                            // passing null as EventSink never matches a stored handler and removes
                            // nothing.
                            if (((EventSinkHelper.m_BeforeClassifyTextDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_BeforeClassifyTextDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                // Nulling the list here, rather than leaving it empty, is what
                                // lets the null test at the top of every remove_ method stop
                                // early.
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_AfterClassifyText
        /// </summary>
        public void add_AfterClassifyText(_ICscScriptProjectEvents_AfterClassifyTextEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                // As with the other add_ methods, the delegate is stored on the helper only after
                // Advise succeeded and its cookie was recorded.
                EventSinkHelper.m_AfterClassifyTextDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_AfterClassifyText
        /// </summary>
        public void remove_AfterClassifyText(_ICscScriptProjectEvents_AfterClassifyTextEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Scanning stops at the first match, so at most one helper and one
                            // connection are removed per call.
                            if (((EventSinkHelper.m_AfterClassifyTextDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_AfterClassifyTextDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                // Both fields become null together, which keeps the rule Dispose
                                // relies on: the list exists exactly when the connection point
                                // does.
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_XDocPageRotated
        /// </summary>
        public void add_XDocPageRotated(_ICscScriptProjectEvents_XDocPageRotatedEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                // Each page-rotation handler adds one more Advise on the shared connection point,
                // so the list grows by one entry per subscription.
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                EventSinkHelper.m_XDocPageRotatedDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_XDocPageRotated
        /// </summary>
        public void remove_XDocPageRotated(_ICscScriptProjectEvents_XDocPageRotatedEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            if (((EventSinkHelper.m_XDocPageRotatedDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_XDocPageRotatedDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                // Example: a single subscription overall gives a size of 1. The
                                // test fails, and the connection point is released just below.
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_BeforeSeparatePages
        /// </summary>
        public void add_BeforeSeparatePages(_ICscScriptProjectEvents_BeforeSeparatePagesEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                // The helper is appended only after Advise returned, so the list length always
                // equals the number of live registrations made through these add_ methods.
                EventSinkHelper.m_BeforeSeparatePagesDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_BeforeSeparatePages
        /// </summary>
        public void remove_BeforeSeparatePages(_ICscScriptProjectEvents_BeforeSeparatePagesEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Only the BeforeSeparatePages field is compared; a helper added for
                            // AfterSeparatePages has it null and is skipped even if it holds the
                            // same delegate object.
                            if (((EventSinkHelper.m_BeforeSeparatePagesDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_BeforeSeparatePagesDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_AfterSeparatePages
        /// </summary>
        public void add_AfterSeparatePages(_ICscScriptProjectEvents_AfterSeparatePagesEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                // Mirrors add_BeforeSeparatePages but fills m_AfterSeparatePagesDelegate, so the
                // two page-separation subscriptions remain independent entries.
                EventSinkHelper.m_AfterSeparatePagesDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_AfterSeparatePages
        /// </summary>
        public void remove_AfterSeparatePages(_ICscScriptProjectEvents_AfterSeparatePagesEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            if (((EventSinkHelper.m_AfterSeparatePagesDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_AfterSeparatePagesDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                // The break leaves the loop right after removal, so the index
                                // shift caused by RemoveAt never affects a later iteration.
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_SeparateCurrentPage
        /// </summary>
        public void add_SeparateCurrentPage(_ICscScriptProjectEvents_SeparateCurrentPageEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                // The current-page handler is the only delegate set on this helper, and
                // remove_SeparateCurrentPage looks for it in this same field.
                EventSinkHelper.m_SeparateCurrentPageDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_SeparateCurrentPage
        /// </summary>
        public void remove_SeparateCurrentPage(_ICscScriptProjectEvents_SeparateCurrentPageEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Matching is by delegate equality, not by reference identity of the
                            // helper, so a caller only needs an equal delegate to unsubscribe.
                            if (((EventSinkHelper.m_SeparateCurrentPageDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_SeparateCurrentPageDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                // Release happens after Unadvise on the same connection point, so
                                // the last cookie is cancelled before the wrapper is let go.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_BeforeProcessXDoc
        /// </summary>
        public void add_BeforeProcessXDoc(_ICscScriptProjectEvents_BeforeProcessXDocEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                // An add_ call arriving after Dispose finds m_ConnectionPoint null and goes
                // through Init again using the container stored by the constructor.
                EventSinkHelper.m_BeforeProcessXDocDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_BeforeProcessXDoc
        /// </summary>
        public void remove_BeforeProcessXDoc(_ICscScriptProjectEvents_BeforeProcessXDocEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Helpers for every other event are passed over here, because their
                            // BeforeProcessXDoc field was never assigned.
                            if (((EventSinkHelper.m_BeforeProcessXDocDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_BeforeProcessXDocDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                // Example: two BeforeProcessXDoc subscriptions give a size of 2.
                                // The first remove_ keeps the connection point, and the second
                                // sees a size of 1 and releases it.
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///add_BeforeTDS
        /// </summary>
        public void add_BeforeTDS(_ICscScriptProjectEvents_BeforeTDSEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                _ICscScriptProjectEvents_SinkHelper EventSinkHelper = new _ICscScriptProjectEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(EventSinkHelper, out tmpCookie);
                EventSinkHelper.m_dwCookie = tmpCookie;
                // The BeforeTDS handler is stored in its own field; the cookie recorded just above
                // is what remove_BeforeTDS and Dispose pass to Unadvise.
                EventSinkHelper.m_BeforeTDSDelegate = EventSink;
                m_aEventSinkHelpers.Add(EventSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///remove_BeforeTDS
        /// </summary>
        public void remove_BeforeTDS(_ICscScriptProjectEvents_BeforeTDSEventHandler EventSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int aEventSinkHelpersSize = m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < aEventSinkHelpersSize))
                    {
                        do
                        {
                            _ICscScriptProjectEvents_SinkHelper EventSinkHelper = ((_ICscScriptProjectEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Same scan as the other remove_ methods: front to back, skipping
                            // helpers whose BeforeTDS field is null, and stopping at the first
                            // equal delegate.
                            if (((EventSinkHelper.m_BeforeTDSDelegate != null) 
                                        && ((bool)(EventSinkHelper.m_BeforeTDSDelegate.Equals(EventSink)))))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                                if ((aEventSinkHelpersSize > 1))
                                {
                                    break;
                                }
                                // Reached only when this was the sole remaining helper of any kind
                                // on the provider.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < aEventSinkHelpersSize));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///_ICscScriptProjectEvents_EventProvider
        /// </summary>
        public _ICscScriptProjectEvents_EventProvider(object container)
        {
            // Only stores the container. The cast throws InvalidCastException when the object does
            // not support IConnectionPointContainer. No event lookup or COM connection happens
            // until the first add_ call.
            m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        ///Dispose
        /// </summary>
        public void Dispose()
        {
            // Cleanup unadvises the sinks and releases the connection point. Suppressing finalization afterwards keeps the garbage
            // collector from running the same cleanup a second time.
            lock (this)
            {
                // Init sets m_ConnectionPoint and m_aEventSinkHelpers together, and the other
                // members clear them together, so a non-null connection point means the list
                // exists. When it is null nothing is registered, and a repeated Dispose does
                // nothing.
                if (m_ConnectionPoint != null)
                {
                    // Every remaining helper is unadvised by its own cookie, whatever event it was
                    // added for. For example, two handlers still subscribed mean two Unadvise
                    // calls.
                    foreach (_ICscScriptProjectEvents_SinkHelper helper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // Clearing both fields matches the state after the last remove_, so a later
                    // add_ would run Init again.
                    m_aEventSinkHelpers = null;
                }
            }
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    ///_ICscFileDocSetEvents_SinkHelper
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _ICscFileDocSetEvents_SinkHelper : Galtarix.Cascade.Project._ICscFileDocSetEvents
    {
        
        /// <summary>
        ///m_InsertingStartedDelegate
        /// </summary>
        public _ICscFileDocSetEvents_InsertingStartedEventHandler m_InsertingStartedDelegate;
        
        /// <summary>
        ///m_InsertingDoneDelegate
        /// </summary>
        public _ICscFileDocSetEvents_InsertingDoneEventHandler m_InsertingDoneDelegate;
        
        /// <summary>
        ///m_InsertingDocumentDelegate
        /// </summary>
        public _ICscFileDocSetEvents_InsertingDocumentEventHandler m_InsertingDocumentDelegate;
        
        /// <summary>
        ///m_StatusChangedDelegate
        /// </summary>
        public _ICscFileDocSetEvents_StatusChangedEventHandler m_StatusChangedDelegate;
        
        /// <summary>
        ///m_dwCookie
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        ///InsertingStarted
        /// </summary>
        public void InsertingStarted()
        {
            // Each interface method forwards to its matching delegate field only when that field
            // is non-null. A sink given only one delegate therefore returns straight away from
            // calls for the other events.
            if ((this.m_InsertingStartedDelegate != null))
            {
                this.m_InsertingStartedDelegate();
            }
            else
            {
                return;
            }
        }
        
        /// <summary>
        ///InsertingDone
        /// </summary>
        public void InsertingDone(int Status)
        {
            // The Status value passes to the handler unchanged; with no handler set, it is
            // ignored.
            if ((this.m_InsertingDoneDelegate != null))
            {
                this.m_InsertingDoneDelegate(Status);
            }
            else
            {
                return;
            }
        }
        
        /// <summary>
        ///InsertingDocument
        /// </summary>
        public void InsertingDocument(int PageCount, ref bool Cancel)
        {
            // Cancel is passed by reference straight through, so a value the handler assigns is
            // the value the caller sees after this method returns. With no handler set, Cancel
            // keeps whatever the caller passed in.
            if ((this.m_InsertingDocumentDelegate != null))
            {
                this.m_InsertingDocumentDelegate(PageCount, ref Cancel);
            }
            else
            {
                return;
            }
        }
        
        /// <summary>
        ///StatusChanged
        /// </summary>
        public void StatusChanged(string Status, ref bool Cancel)
        {
            // Forwards the same way as InsertingDocument: the status string goes to the handler,
            // and any change to Cancel flows back to the caller.
            if ((this.m_StatusChangedDelegate != null))
            {
                this.m_StatusChangedDelegate(Status, ref Cancel);
            }
            else
            {
                return;
            }
        }
        
        /// <summary>
        ///_ICscFileDocSetEvents_SinkHelper
        /// </summary>
        internal _ICscFileDocSetEvents_SinkHelper()
        {
            // The constructor is internal, so only code in this assembly creates these sinks. The
            // cookie starts at 0 and all four delegates start null until the creating code assigns
            // the one it needs and the cookie from Advise.
            this.m_dwCookie = 0;
            this.m_InsertingStartedDelegate = null;
            this.m_InsertingDoneDelegate = null;
            this.m_InsertingDocumentDelegate = null;
            this.m_StatusChangedDelegate = null;
        }
    }
}
#pragma warning restore 1591
