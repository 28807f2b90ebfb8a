/*
 * Lets .NET code attach handlers to events that a COM object raises through a connection point
 * found in the container given to the constructor. Each add_ method runs Init only on the first
 * subscription. It then Advises a new sink helper to get a cookie, stores that cookie and the one
 * handler in the helper, and appends the helper to a shared list. Each remove_ method finds the
 * first helper whose matching delegate field equals the handler, unadvises its cookie, and
 * releases the connection point when the last helper goes. Add, remove and Dispose all lock on the
 * provider instance, so only one thread at a time changes the shared state.
 */
namespace Galtarix.Cascade.Project
{
    ///	_ICscScriptValidationFormEvents_EventProvider
    ///	===============================================
    ///	This class provides the Advise/Unadvise mechanism of events
    ///	for the COM source object _ICscScriptValidationFormEvents.
    ///	Sinks can be added to receive events from this source object.
    internal sealed partial class _ICscScriptValidationFormEvents_EventProvider : _ICscScriptValidationFormEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Set by the constructor and kept for the object's lifetime, so Init can look up the
        /// connection point again after the last removal or Dispose has released it and nulled the
        /// other two fields.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per successful add_ call, for any mix of events, in subscription
        /// order. It is null before the first add and is set back to null when the last helper is
        /// removed or on Dispose. The remove_ methods check for null, so a removal before any add
        /// does nothing.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Found by Init. A null value means no subscription is active, and the add_ methods test
        /// it to decide whether Init must run. It is set back to null right after ReleaseComObject,
        /// so later add_ calls run Init again rather than reuse the released reference.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called only from the add_ methods, inside their lock, when m_ConnectionPoint is null. It
        /// asks the container for the connection point identified by the GUID below, stores it, and
        /// starts a new empty helper list that replaces any earlier list reference.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP;
            // The 16 bytes go to the Guid constructor that takes a byte array, so their order
            // follows that constructor's layout. Changing any byte makes FindConnectionPoint look
            // up a different connection point.
            System.Guid the_guid = new System.Guid(new byte[] { 193, 14, 59, 253, 21, 186, 95, 76, 130, 60, 60, 173, 211, 160, 221, 208 });
            // FindConnectionPoint takes the GUID by ref and returns the connection point through
            // pCP. A failing HRESULT surfaces here as an exception, which leaves m_ConnectionPoint
            // null and the list as it was.
            m_ConnectionPointContainer.FindConnectionPoint(ref the_guid, out pCP);
            // The cast restates the type pCP already has. The stored reference is what later
            // Advise, Unadvise and ReleaseComObject calls use.
            m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)pCP;
            // The list is created only after the lookup succeeds, so a throwing lookup leaves the
            // previous list reference unchanged.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Registers a ButtonClicked handler. Every call Advises a separate helper, so adding the
        /// same delegate twice creates two COM connections, two cookies and two list entries, and
        /// two matching removes are needed. Example: on a fresh provider the first subscription
        /// finds m_ConnectionPoint null, runs Init, and the list grows from 0 to 1 entry.
        /// </summary>
        public void add_ButtonClicked(_ICscScriptValidationFormEvents_ButtonClickedEventHandler eventSink)
        {
            // Locking on the instance serialises this method with every other add_, remove_ and
            // Dispose. Init therefore cannot run twice at once, and the list is not modified while
            // another thread scans it.
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    // A null connection point marks the first subscription, or the first one since
                    // the last removal or Dispose. Init then fetches the connection point and
                    // starts an empty list.
                    Init();
                }

                // A new helper is made for each subscription. Only the ButtonClicked delegate
                // field is assigned below, which is how remove_ButtonClicked tells its helpers
                // apart from those added by other add_ methods.
                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                // Advise hands the helper to the COM source and returns the cookie for this
                // connection. If Advise throws, the helper is neither stored nor listed, but Init
                // may already have run, leaving the connection point set with an empty list.
                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                // The cookie has to live on the helper because Unadvise, in the remove_ methods
                // and in Dispose, takes only the cookie and not the helper.
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_ButtonClickedDelegate = eventSink;
                // The helper is appended last, after its cookie and delegate are set, so any later
                // scan sees a complete helper. Entries stay in subscription order, which decides
                // which of several duplicate handlers a remove_ call finds first.
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a ButtonClicked handler. The scan uses Delegate.Equals, which matches on
        /// the same target and method. A new lambda with an identical body therefore does not match
        /// one added earlier, and the call does nothing. Removing a handler that was never added,
        /// or calling this before any add, also does nothing.
        /// </summary>
        public void remove_ButtonClicked(_ICscScriptValidationFormEvents_ButtonClickedEventHandler eventSink)
        {
            lock (this)
            {
                // The list is null when nothing is subscribed: before the first add, after the
                // last removal, or after Dispose. In that case the method returns without touching
                // COM.
                if (m_aEventSinkHelpers != null)
                {
                    // The count is captured before the loop. It bounds the loop and, after a
                    // match, tells whether the removed helper was the only one. The loop breaks
                    // right after RemoveAt, so the shifted indices are not read against the stale
                    // bound.
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // A helper whose ButtonClicked field is null fails the first test, which
                        // also keeps Equals off a null reference. Example: with the list
                        // [DocumentLoaded helper, ButtonClicked helper], i = 0 is skipped and i =
                        // 1 matches.
                        if (eventSinkHelper.m_ButtonClickedDelegate != null &&
                            eventSinkHelper.m_ButtonClickedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                // A count of 1 means the list held only this helper, so nothing
                                // remains after RemoveAt. Example: subscribe ButtonClicked and
                                // DocumentLoaded (count 2). Removing ButtonClicked keeps the
                                // connection point; removing DocumentLoaded then sees count 1 and
                                // releases it here.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                // Both fields go back to null so the next add_ runs Init and gets
                                // a fresh connection point and list, and later remove_ calls
                                // return at the null check.
                                m_aEventSinkHelpers = null;
                            }
                            // Only the first matching helper is removed, so a handler added twice
                            // stays subscribed once after one removal.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a BeforeFieldGetFocus handler through the same connection point and list as
        /// the other events. If a ButtonClicked handler is already subscribed, m_ConnectionPoint is
        /// non-null and Init is skipped, so the list keeps its entries and grows by one.
        /// </summary>
        public void add_BeforeFieldGetFocus(_ICscScriptValidationFormEvents_BeforeFieldGetFocusEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    // Init replaces the list reference. It is reached only when m_ConnectionPoint
                    // is null, and the remove_ methods and Dispose null the connection point
                    // together with the list.
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                // Assigning only this event's field lets remove_BeforeFieldGetFocus match this
                // helper while the scans for other events pass over it.
                eventSinkHelper.m_BeforeFieldGetFocusDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a BeforeFieldGetFocus handler. Only helpers whose BeforeFieldGetFocus field
        /// equals the handler qualify, so handlers for other events in the same list keep their
        /// connections. The connection point stays until the list is down to this one helper.
        /// </summary>
        public void remove_BeforeFieldGetFocus(_ICscScriptValidationFormEvents_BeforeFieldGetFocusEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_BeforeFieldGetFocusDelegate != null &&
                            eventSinkHelper.m_BeforeFieldGetFocusDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                // Runs after Unadvise because Unadvise needs the live reference.
                                // Once released, the reference must not be used again, hence the
                                // null assignment that follows.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a BeforeTableCellGetFocus handler. Example: with three earlier subscriptions
        /// for any events, Init is skipped, Advise returns a fourth cookie, and the list grows to
        /// four helpers. The class only stores cookies and passes them to Unadvise; it does not
        /// compare them.
        /// </summary>
        public void add_BeforeTableCellGetFocus(_ICscScriptValidationFormEvents_BeforeTableCellGetFocusEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_BeforeTableCellGetFocusDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a BeforeTableCellGetFocus handler by scanning from index 0, so with
        /// duplicates the earliest subscription is dropped first. Entries for all events are
        /// visited in order until a match, so the scan length grows with the total number of
        /// helpers.
        /// </summary>
        public void remove_BeforeTableCellGetFocus(_ICscScriptValidationFormEvents_BeforeTableCellGetFocusEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_BeforeTableCellGetFocusDelegate != null &&
                            eventSinkHelper.m_BeforeTableCellGetFocusDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a BeforeComboBoxDropDown handler. The lock is held across Advise. Monitor
        /// locks are re-entrant, so a COM source that calls back into add_ or remove_ on the same
        /// thread gets through, while other threads wait until Advise returns.
        /// </summary>
        public void add_BeforeComboBoxDropDown(_ICscScriptValidationFormEvents_BeforeComboBoxDropDownEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                // The helper is passed as the sink object, and the cookie comes back through the
                // out parameter.
                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_BeforeComboBoxDropDownDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a BeforeComboBoxDropDown handler. Passing null finds nothing: Equals is
        /// reached only for a non-null stored delegate, and a non-null delegate does not equal
        /// null.
        /// </summary>
        public void remove_BeforeComboBoxDropDown(_ICscScriptValidationFormEvents_BeforeComboBoxDropDownEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_BeforeComboBoxDropDownDelegate != null &&
                            eventSinkHelper.m_BeforeComboBoxDropDownDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterComboboxItemSelected handler. A null handler is still Advised and
        /// stored. Its helper then has a null delegate field, so no remove_ call can match it, and
        /// only Dispose unadvises its cookie.
        /// </summary>
        public void add_AfterComboboxItemSelected(_ICscScriptValidationFormEvents_AfterComboboxItemSelectedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterComboboxItemSelectedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterComboboxItemSelected handler. Example: the list is [A, B, C] and B
        /// holds this handler. The count is 3, i = 1 matches, B is removed and unadvised, and the
        /// list becomes [A, C]. Because 3 is not 1, the connection point stays.
        /// </summary>
        public void remove_AfterComboboxItemSelected(_ICscScriptValidationFormEvents_AfterComboboxItemSelectedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterComboboxItemSelectedDelegate != null &&
                            eventSinkHelper.m_AfterComboboxItemSelectedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a DocumentLoaded handler. The connection point is shared with the other
        /// events, so one Init serves them all, and subscriptions differ only in which helper field
        /// is filled.
        /// </summary>
        public void add_DocumentLoaded(_ICscScriptValidationFormEvents_DocumentLoadedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                // If Advise throws here, Init's effects remain: m_ConnectionPoint is set and the
                // list exists, so the next add_ skips Init.
                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_DocumentLoadedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a DocumentLoaded handler. A multicast delegate matches a stored delegate
        /// only if both have the same invocation list, so handlers combined before adding must be
        /// removed as the same combination.
        /// </summary>
        public void remove_DocumentLoaded(_ICscScriptValidationFormEvents_DocumentLoadedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_DocumentLoadedDelegate != null &&
                            eventSinkHelper.m_DocumentLoadedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                // Example: a lone DocumentLoaded subscription gives count 1, so
                                // removing it unadvises and then releases here. Adding a handler
                                // afterwards goes through Init again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterFieldConfirmed handler. The stored delegate is the exact instance
        /// passed in, and it is the value that remove_AfterFieldConfirmed later compares against.
        /// </summary>
        public void add_AfterFieldConfirmed(_ICscScriptValidationFormEvents_AfterFieldConfirmedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterFieldConfirmedDelegate = eventSink;
                // Once added, the helper stays in the list until a matching remove_ call or
                // Dispose takes it out.
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterFieldConfirmed handler. RemoveAt runs before Unadvise, so the
        /// helper is already gone from the list if Unadvise throws. In that case the connection
        /// point is not released, because the release step comes after.
        /// </summary>
        public void remove_AfterFieldConfirmed(_ICscScriptValidationFormEvents_AfterFieldConfirmedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterFieldConfirmedDelegate != null &&
                            eventSinkHelper.m_AfterFieldConfirmedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterTableCellConfirmed handler. Subscribing the same method here and for
        /// AfterFieldConfirmed gives two helpers with two cookies, because the delegate types
        /// differ and each add_ call Advises anew.
        /// </summary>
        public void add_AfterTableCellConfirmed(_ICscScriptValidationFormEvents_AfterTableCellConfirmedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterTableCellConfirmedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterTableCellConfirmed handler. When the match is the only remaining
        /// helper, the method also releases the connection point and nulls both fields, so the next
        /// remove_ for any event returns at the null check.
        /// </summary>
        public void remove_AfterTableCellConfirmed(_ICscScriptValidationFormEvents_AfterTableCellConfirmedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterTableCellConfirmedDelegate != null &&
                            eventSinkHelper.m_AfterTableCellConfirmedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterFieldChanged handler. The lock object is the provider itself, so
        /// outside code that also locks on this instance contends with these calls.
        /// </summary>
        public void add_AfterFieldChanged(_ICscScriptValidationFormEvents_AfterFieldChangedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterFieldChangedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterFieldChanged handler. The captured count covers helpers for all
        /// events, not just AfterFieldChanged, so the release below happens only when no
        /// subscription of any kind remains.
        /// </summary>
        public void remove_AfterFieldChanged(_ICscScriptValidationFormEvents_AfterFieldChangedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterFieldChangedDelegate != null &&
                            eventSinkHelper.m_AfterFieldChangedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a FieldGotFocus handler. Example: after Dispose, m_ConnectionPoint is null, so
        /// this call runs Init with the stored container, gets a new connection point and list, and
        /// the provider works again.
        /// </summary>
        public void add_FieldGotFocus(_ICscScriptValidationFormEvents_FieldGotFocusEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_FieldGotFocusDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a FieldGotFocus handler. A helper being added on another thread cannot
        /// appear half-built here: both paths hold the same lock, and a helper is appended only
        /// after its cookie and delegate are set.
        /// </summary>
        public void remove_FieldGotFocus(_ICscScriptValidationFormEvents_FieldGotFocusEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_FieldGotFocusDelegate != null &&
                            eventSinkHelper.m_FieldGotFocusDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a TableCellGotFocus handler. It is kept in a different helper field from
        /// FieldGotFocus handlers, so the two are matched separately even when both wrap the same
        /// method.
        /// </summary>
        public void add_TableCellGotFocus(_ICscScriptValidationFormEvents_TableCellGotFocusEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_TableCellGotFocusDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a TableCellGotFocus handler. A call that finds no match leaves the list,
        /// the cookies and the connection point unchanged.
        /// </summary>
        public void remove_TableCellGotFocus(_ICscScriptValidationFormEvents_TableCellGotFocusEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_TableCellGotFocusDelegate != null &&
                            eventSinkHelper.m_TableCellGotFocusDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterTableRowAdded handler. ArrayList is untyped, so the helper is stored
        /// as object and cast back in the remove_ methods and in the foreach in Dispose.
        /// </summary>
        public void add_AfterTableRowAdded(_ICscScriptValidationFormEvents_AfterTableRowAddedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterTableRowAddedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterTableRowAdded handler. The cast on each entry relies on the list
        /// holding only sink helpers, which is what the add_ methods append.
        /// </summary>
        public void remove_AfterTableRowAdded(_ICscScriptValidationFormEvents_AfterTableRowAddedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterTableRowAddedDelegate != null &&
                            eventSinkHelper.m_AfterTableRowAddedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a BeforeTableRowDeleted handler. Example: with two AfterTableRowAdded
        /// subscriptions present, this is the third Advise on the same connection point and yields
        /// a third, separate cookie.
        /// </summary>
        public void add_BeforeTableRowDeleted(_ICscScriptValidationFormEvents_BeforeTableRowDeletedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_BeforeTableRowDeletedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a BeforeTableRowDeleted handler. Each call removes one helper at most, even
        /// if the same delegate was added for this event several times.
        /// </summary>
        public void remove_BeforeTableRowDeleted(_ICscScriptValidationFormEvents_BeforeTableRowDeletedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_BeforeTableRowDeletedDelegate != null &&
                            eventSinkHelper.m_BeforeTableRowDeletedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a TableSelectionChanged handler. Nothing checks for an identical existing
        /// subscription, so repeated adds accumulate one helper and one cookie per call.
        /// </summary>
        public void add_TableSelectionChanged(_ICscScriptValidationFormEvents_TableSelectionChangedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_TableSelectionChangedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a TableSelectionChanged handler. Example: a single subscription gives count
        /// 1. The match at i = 0 is removed and unadvised, then the connection point is released
        /// and both fields become null.
        /// </summary>
        public void remove_TableSelectionChanged(_ICscScriptValidationFormEvents_TableSelectionChangedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_TableSelectionChangedDelegate != null &&
                            eventSinkHelper.m_TableSelectionChangedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a TableActiveCellChanged handler. When Init runs, its lookup can throw before
        /// any helper exists; the method then exits through the exception, and the lock statement
        /// releases the monitor.
        /// </summary>
        public void add_TableActiveCellChanged(_ICscScriptValidationFormEvents_TableActiveCellChangedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_TableActiveCellChangedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a TableActiveCellChanged handler by delegate equality.
        /// TableSelectionChanged helpers in the same list are left untouched.
        /// </summary>
        public void remove_TableActiveCellChanged(_ICscScriptValidationFormEvents_TableActiveCellChangedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_TableActiveCellChangedDelegate != null &&
                            eventSinkHelper.m_TableActiveCellChangedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a TabIndexChanged handler. The helper is created after the Init check, so a
        /// failed lookup creates no helper and Advises nothing.
        /// </summary>
        public void add_TabIndexChanged(_ICscScriptValidationFormEvents_TabIndexChangedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_TabIndexChangedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a TabIndexChanged handler. After the last helper goes, only the connection
        /// point reference is released; m_ConnectionPointContainer is kept for later Init calls.
        /// </summary>
        public void remove_TabIndexChanged(_ICscScriptValidationFormEvents_TabIndexChangedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_TabIndexChangedDelegate != null &&
                            eventSinkHelper.m_TabIndexChangedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterTableCellChanged handler. Example: on a fresh provider, Init runs
        /// first, then Advise. m_aEventSinkHelpers.Count becomes 1, and m_ConnectionPoint stays
        /// non-null until a remove_ call or Dispose takes it back.
        /// </summary>
        public void add_AfterTableCellChanged(_ICscScriptValidationFormEvents_AfterTableCellChangedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterTableCellChangedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterTableCellChanged handler. After RemoveAt, index i refers to the
        /// next helper, but the loop breaks before using it.
        /// </summary>
        public void remove_AfterTableCellChanged(_ICscScriptValidationFormEvents_AfterTableCellChangedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterTableCellChangedDelegate != null &&
                            eventSinkHelper.m_AfterTableCellChangedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a ButtonDialogClosed handler independently of any ButtonClicked subscription.
        /// Each has its own helper and cookie, and removing one leaves the other connected.
        /// </summary>
        public void add_ButtonDialogClosed(_ICscScriptValidationFormEvents_ButtonDialogClosedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_ButtonDialogClosedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a ButtonDialogClosed handler. While the list still holds other helpers,
        /// only this cookie's connection ends; the shared connection point is released only with
        /// the final helper.
        /// </summary>
        public void remove_ButtonDialogClosed(_ICscScriptValidationFormEvents_ButtonDialogClosedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_ButtonDialogClosedDelegate != null &&
                            eventSinkHelper.m_ButtonDialogClosedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterViewerLassoDrawn handler. The add_ path does not check
        /// m_aEventSinkHelpers for null. It relies on Init having created the list whenever
        /// m_ConnectionPoint was null, since both are set and cleared together.
        /// </summary>
        public void add_AfterViewerLassoDrawn(_ICscScriptValidationFormEvents_AfterViewerLassoDrawnEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterViewerLassoDrawnDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterViewerLassoDrawn handler. Called after Dispose, it returns at once
        /// because Dispose nulled the list.
        /// </summary>
        public void remove_AfterViewerLassoDrawn(_ICscScriptValidationFormEvents_AfterViewerLassoDrawnEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterViewerLassoDrawnDelegate != null &&
                            eventSinkHelper.m_AfterViewerLassoDrawnDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a BeforeTableCellComboBoxDropDown handler, separate from
        /// BeforeComboBoxDropDown. The two fill different helper fields and are matched by
        /// different remove_ methods.
        /// </summary>
        public void add_BeforeTableCellComboBoxDropDown(_ICscScriptValidationFormEvents_BeforeTableCellComboBoxDropDownEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_BeforeTableCellComboBoxDropDownDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes a BeforeTableCellComboBoxDropDown handler. Example: the list is [X, this,
        /// Y]. The count is 3 and the match is at i = 1, so the list becomes [X, Y], one Unadvise
        /// runs, and the connection point is kept.
        /// </summary>
        public void remove_BeforeTableCellComboBoxDropDown(_ICscScriptValidationFormEvents_BeforeTableCellComboBoxDropDownEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_BeforeTableCellComboBoxDropDownDelegate != null &&
                            eventSinkHelper.m_BeforeTableCellComboBoxDropDownDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an AfterTableCellComboBoxItemSelected handler. All writes to the helper happen
        /// under the lock, after Advise has returned the cookie.
        /// </summary>
        public void add_AfterTableCellComboBoxItemSelected(_ICscScriptValidationFormEvents_AfterTableCellComboBoxItemSelectedEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_AfterTableCellComboBoxItemSelectedDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an AfterTableCellComboBoxItemSelected handler. A handler added for
        /// AfterComboboxItemSelected is not found here, because only this event's field is
        /// compared.
        /// </summary>
        public void remove_AfterTableCellComboBoxItemSelected(_ICscScriptValidationFormEvents_AfterTableCellComboBoxItemSelectedEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_AfterTableCellComboBoxItemSelectedDelegate != null &&
                            eventSinkHelper.m_AfterTableCellComboBoxItemSelectedDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an InitializeComboBox handler with the same order as the other add_ methods:
        /// Init, Advise, store, append. If a helper were appended before Advise and Advise threw,
        /// it would stay listed with a cookie of 0, and Dispose would pass that 0 to Unadvise.
        /// </summary>
        public void add_InitializeComboBox(_ICscScriptValidationFormEvents_InitializeComboBoxEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_InitializeComboBoxDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an InitializeComboBox handler. Like the other remove_ methods it returns
        /// nothing, so the caller cannot tell whether a match was found.
        /// </summary>
        public void remove_InitializeComboBox(_ICscScriptValidationFormEvents_InitializeComboBoxEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_InitializeComboBoxDelegate != null &&
                            eventSinkHelper.m_InitializeComboBoxDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers an InitializeTableComboBox handler on the shared connection point. Both fields
        /// are nulled right after each release, so each Init is followed by at most one
        /// ReleaseComObject.
        /// </summary>
        public void add_InitializeTableComboBox(_ICscScriptValidationFormEvents_InitializeTableComboBoxEventHandler eventSink)
        {
            lock (this)
            {
                //if no other event sinks have been added, then do initialization
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                    new _ICscScriptValidationFormEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(eventSinkHelper, out dwCookie);
                eventSinkHelper.m_dwCookie = dwCookie;
                eventSinkHelper.m_InitializeTableComboBoxDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes an InitializeTableComboBox handler. Example: subscribe here and for
        /// InitializeComboBox, then remove this one. The count is 2, so the connection point stays
        /// for the InitializeComboBox helper.
        /// </summary>
        public void remove_InitializeTableComboBox(_ICscScriptValidationFormEvents_InitializeTableComboBoxEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < numEventSinkHelpers; ++i)
                    {
                        _ICscScriptValidationFormEvents_SinkHelper eventSinkHelper =
                            (_ICscScriptValidationFormEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (eventSinkHelper.m_InitializeTableComboBoxDelegate != null &&
                            eventSinkHelper.m_InitializeTableComboBoxDelegate.Equals(eventSink))
                        {
                            //remove the entry from the arrayList
                            m_aEventSinkHelpers.RemoveAt(i);
                            //unadvise COM connection point/sink
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            //if the list becomes empty release the connection point back
                            if (numEventSinkHelpers == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Only stores the container, so no COM call happens until the first add_ call. The cast
        /// throws InvalidCastException if pContainer does not implement IConnectionPointContainer.
        /// A null container passes the cast, and Init then fails when it calls FindConnectionPoint.
        /// </summary>
        public _ICscScriptValidationFormEvents_EventProvider(object pContainer)
        {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pContainer;
        }

        /// <summary>
        /// Teardown unadvises every sink and releases the connection point. The finalizer is then
        /// suppressed so the runtime does not run it later for this instance.
        /// </summary>
        public void Dispose()
        {
            // Takes the same lock as the add_ and remove_ methods, so no subscription changes
            // while connections are torn down.
            lock (this)
            {
                // A null connection point means nothing is subscribed or Dispose already ran, so a
                // repeated Dispose skips all COM calls.
                if (m_ConnectionPoint != null)
                {
                    // Unadvises the cookie of every listed helper in order. The list is not
                    // modified during the loop, so the enumerator stays valid. If an Unadvise
                    // throws, the remaining cookies are not unadvised and the connection point is
                    // not released.
                    foreach (_ICscScriptValidationFormEvents_SinkHelper helper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    // The release comes after the unadvise loop because each Unadvise goes through
                    // this reference.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // Nulling both fields returns the provider to its initial state, so a later
                    // add_ call runs Init again through the retained container.
                    m_aEventSinkHelpers = null;
                }
            }
            System.GC.SuppressFinalize(this);
        }
    }
}
