/*
 * Connects .NET delegates to a COM object's outgoing event interface. Each handler passed to an
 * add_ method gets its own sink helper object, which is registered on the container's connection
 * point. The matching remove_ method finds that helper, withdraws it and drops it. Every event
 * kind shares one connection point and one list of helpers. Init creates both on the first
 * subscription, and they are released when the list empties or the provider is disposed. Every
 * add, remove and release runs under a monitor lock on the provider instance, and the container is
 * reached only through a weak reference.
 */
namespace Galtarix.Memphis.Viewer {
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    
    
    /// <summary>
    /// Implements the event accessors of _IMpsViewerEvents_Event by giving each subscribed handler
    /// its own sink helper, registered with one shared connection point. The connection point and
    /// the helper list are either both set or both null: Init sets both, and the last removal or
    /// ReleaseSinks clears both. A remove_ call therefore never sees a list without a live
    /// connection point. Callers that also lock on this instance share the same monitor as every
    /// accessor here.
    /// </summary>
    internal sealed class _IMpsViewerEvents_EventProvider : _IMpsViewerEvents_Event, IDisposable {
        
        /// <summary>
        /// Holds the connection point container as a short weak reference (trackResurrection
        /// false), so this provider does not by itself keep the container alive. Init reads Target
        /// each time it runs, so the container must still be reachable whenever the first
        /// subscription, or the first after a full release, is made. Target is cast and called
        /// directly, with no null check.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// Holds one sink helper per live subscription, in the order the subscriptions were made,
        /// shared across all event kinds. It is null before the first subscription and again after
        /// the last one is removed or ReleaseSinks runs. The remove_ methods treat null as "nothing
        /// to remove" and return without doing anything.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// The connection point for the event interface, found through the container by Init. Each
        /// helper is advised on it with its own cookie. It is released with
        /// Marshal.ReleaseComObject, which decrements the runtime callable wrapper's reference
        /// count, once no helpers remain. A null value is what tells the add_ methods to run Init
        /// again.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Looks up the connection point for the event interface and starts an empty helper list.
        /// It is called only from the add_ methods, while the lock is held and m_ConnectionPoint is
        /// null. If FindConnectionPoint throws, m_ConnectionPoint stays null and the list is not
        /// replaced, so the next add_ call simply retries Init.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // The interface ID passed to FindConnectionPoint comes from a fixed 16-byte array. The
            // Guid(byte[]) constructor requires exactly sixteen bytes and throws otherwise.
            System.Guid tmpIID = new System.Guid(new byte[] { 0x3b, 0xcb, 0x5c, 0xd, 0xfd, 0x9a, 239, 0x40, 0x9d, 0xd5, 0x1b, 0x54, 210, 0x4d, 0x10, 3 });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            // Stores the connection point before the list is created. Once this assignment
            // succeeds, later add_ calls skip Init.
            this.m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(tmpConnectionPoint));
            // A fresh list replaces whatever was there. That is consistent, because Init only runs
            // when the connection point is null, and then the list is null too.
            this.m_aEventSinkHelpers = new ArrayList();
        }
        
        /// <summary>
        /// Subscribes a ZoneAdded handler. It creates a new sink helper, advises it on the shared
        /// connection point (creating that connection point first if needed), and records the
        /// cookie and the delegate on the helper. Each call makes its own helper and its own
        /// advise, so adding the same handler twice leaves two helpers and two cookies.
        /// </summary>
        public void add_ZoneAdded(_IMpsViewerEvents_ZoneAddedEventHandler handler) {
            object obj2 = this;
            // Locks on the provider instance, so Init, Advise and the list append happen as one
            // step relative to every other accessor and to ReleaseSinks. Without it, two first
            // subscriptions could each run Init and overwrite each other's connection point and
            // list.
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    // Lazy initialisation: the first subscription of any kind, or the first after
                    // the list has emptied, finds the connection point and creates the list.
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                // Advise returns the cookie that identifies this helper's registration. If Advise
                // throws, the helper is never added to the list, the finally block still releases
                // the lock, and the provider's state is as before the call.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                // The cookie is stored on the helper, because Unadvise in remove_ZoneAdded and
                // ReleaseSinks needs it to withdraw exactly this registration.
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ZoneAddedDelegate = handler;
                // The helper is appended last, so helpers stay in subscription order. The remove_
                // loops scan from index 0, so the oldest matching subscription is removed first.
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                // The monitor is released in finally, so an exception from Init or Advise does not
                // leave the provider locked.
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ZoneAdded handler by scanning the shared list for the first helper
        /// whose ZoneAdded delegate equals the given one. It then removes that helper and unadvises
        /// its cookie. If this was the last helper of any kind, it also releases the connection
        /// point. If no helper matches, or nothing was ever subscribed, nothing changes and no
        /// exception is raised.
        /// </summary>
        public void remove_ZoneAdded(_IMpsViewerEvents_ZoneAddedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                // A null list means there is no active subscription at all, so the method returns
                // without touching the connection point.
                if ((this.m_aEventSinkHelpers != null)) {
                    // The count is captured before the loop. Because the loop breaks right after
                    // its single RemoveAt, the shrinking list never causes an out-of-range index.
                    // The same snapshot later tells whether the removed helper was the only one.
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            // Only helpers created by add_ZoneAdded have this delegate field set;
                            // helpers for other events leave it null and are skipped. Delegate
                            // Equals compares the target and method, so a handler built again from
                            // the same method on the same object still matches.
                            if (((sinkHelper.m_ZoneAddedDelegate != null) 
                                        && sinkHelper.m_ZoneAddedDelegate.Equals(handler))) {
                                // The helper leaves the list before Unadvise is called. If
                                // Unadvise throws, the list no longer holds the helper, although
                                // the connection point is not released in that case.
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // The snapshot is the count before removal, so a value of 1 means
                                // the list is now empty. For example, with three helpers and a
                                // match at index 1, the count is 3, so only that cookie is
                                // withdrawn and the connection point stays. With a single helper
                                // the count is 1, so the connection point is released and both
                                // fields return to null.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Only the first match is removed. A handler added twice needs two
                                // remove calls, each withdrawing one of its two cookies.
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a ZoneDeleted handler with the same steps as add_ZoneAdded. It creates a new
        /// helper, advises it, stores the returned cookie and sets only the ZoneDeleted delegate
        /// field, so this helper is found only by remove_ZoneDeleted. The helper joins the same
        /// list as every other event kind.
        /// </summary>
        public void add_ZoneDeleted(_IMpsViewerEvents_ZoneDeletedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                // The connection point is null both before the first subscription and after the
                // list was emptied by a removal, so either case leads back through Init.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                // If Advise fails, the exception propagates after the finally block unlocks, and
                // no helper is recorded.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ZoneDeletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Removes the earliest ZoneDeleted subscription whose delegate equals the given handler.
        /// Helpers subscribed for other events share the list but are skipped, because their
        /// ZoneDeleted field is null. The connection point is released only when the removed helper
        /// was the last one of any kind.
        /// </summary>
        public void remove_ZoneDeleted(_IMpsViewerEvents_ZoneDeletedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                // This guard also covers the case where the provider was disposed, since
                // ReleaseSinks sets the list to null.
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_ZoneDeletedDelegate != null) 
                                        && sinkHelper.m_ZoneDeletedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Emptiness is judged from the count taken before RemoveAt. For
                                // example, with ZoneAdded and ZoneDeleted helpers both present,
                                // removing the ZoneDeleted one sees a count of 2 and keeps the
                                // connection point open for the ZoneAdded subscriber.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a ZoneMoved handler. Like every add_ accessor, it holds the lock across
        /// initialisation, Advise and the list append, so a concurrent remove_ or ReleaseSinks
        /// cannot see a helper that has been advised but not yet listed.
        /// </summary>
        public void add_ZoneMoved(_IMpsViewerEvents_ZoneMovedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                // The helper object itself is what the connection point receives as the sink.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the ZoneMoved field is filled in on this helper; the other delegate fields
                // stay null.
                sinkHelper.m_ZoneMovedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a ZoneMoved handler, matching by delegate equality and removing at most one
        /// helper per call. If the handler was never added, the loop runs to the end without a
        /// match and the method returns, leaving the list and connection point untouched.
        /// </summary>
        public void remove_ZoneMoved(_IMpsViewerEvents_ZoneMovedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    // For example, with an empty-but-non-null list the count would be 0 and the
                    // loop is skipped by the guard below. In practice the list becomes null as
                    // soon as it empties, so an empty list is not expected here.
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_ZoneMovedDelegate != null) 
                                        && sinkHelper.m_ZoneMovedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                // The cookie stored by add_ZoneMoved identifies this single
                                // registration, so other helpers advised on the same connection
                                // point keep receiving calls.
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a ZoneResized handler through a new, separately advised helper. The number of
        /// helpers, and therefore of Advise registrations, grows by one on every call, regardless
        /// of how many other handlers are already attached.
        /// </summary>
        public void add_ZoneResized(_IMpsViewerEvents_ZoneResizedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                // The out cookie starts at 0 and is overwritten by Advise. Only the value returned
                // here is ever passed to Unadvise.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ZoneResizedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a ZoneResized handler. The search is linear over all helpers of all event
        /// kinds, so its cost grows with the total number of live subscriptions, not just
        /// ZoneResized ones.
        /// </summary>
        public void remove_ZoneResized(_IMpsViewerEvents_ZoneResizedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_ZoneResizedDelegate != null) 
                                        && sinkHelper.m_ZoneResizedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Releasing the connection point and nulling both fields returns
                                // the provider to its never-subscribed state. A later add_ call of
                                // any kind runs Init and finds the connection point again.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a ZoneSelectionChanged handler, storing it on a helper of its own so that it
        /// can later be found and withdrawn independently of any other subscription.
        /// </summary>
        public void add_ZoneSelectionChanged(_IMpsViewerEvents_ZoneSelectionChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                // All add_ accessors use the same connection point, so events of every kind arrive
                // through the one outgoing interface found by Init. Each helper decides what to do
                // with a call through its own delegate fields.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ZoneSelectionChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a ZoneSelectionChanged handler. It matches only helpers whose
        /// ZoneSelectionChanged delegate equals the given one, withdraws that one cookie, and
        /// releases the shared connection point if this was the final helper.
        /// </summary>
        public void remove_ZoneSelectionChanged(_IMpsViewerEvents_ZoneSelectionChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            // A null handler never matches: the stored field is checked for null
                            // first, and a stored delegate never equals null.
                            if (((sinkHelper.m_ZoneSelectionChangedDelegate != null) 
                                        && sinkHelper.m_ZoneSelectionChangedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a MouseDown handler. Its helper carries only the MouseDown delegate, so
        /// removing it later has no effect on mouse, key or zone handlers registered through other
        /// accessors.
        /// </summary>
        public void add_MouseDown(_IMpsViewerEvents_MouseDownEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                // If the container has been collected since construction, Init could not reach it.
                // This Advise is reached only after Init has succeeded at least once since the
                // last full release.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_MouseDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes the earliest MouseDown helper whose delegate equals the given handler. The
        /// scan, removal, Unadvise and possible release all happen under the same lock used by the
        /// add_ accessors.
        /// </summary>
        public void remove_MouseDown(_IMpsViewerEvents_MouseDownEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_MouseDownDelegate != null) 
                                        && sinkHelper.m_MouseDownDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // The comparison is against the count before removal, so it is the
                                // surviving count of zero, not of one, that triggers the release.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a MouseMove handler with its own helper and cookie. Because every call
        /// advises a new sink, attaching many handlers also multiplies the registrations held by
        /// the connection point.
        /// </summary>
        public void add_MouseMove(_IMpsViewerEvents_MouseMoveEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The delegate is stored after Advise returns, while the lock is still held, and
                // before the helper becomes visible in the list.
                sinkHelper.m_MouseMoveDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a MouseMove handler. If the list holds several equal MouseMove helpers,
        /// only the one at the lowest index is removed, and the rest stay advised.
        /// </summary>
        public void remove_MouseMove(_IMpsViewerEvents_MouseMoveEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_MouseMoveDelegate != null) 
                                        && sinkHelper.m_MouseMoveDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // When helpers of other kinds remain, the connection point and
                                // list are kept, and only this cookie is withdrawn.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a MouseUp handler, first running Init if no connection point is held, then
        /// advising a new helper and appending it to the shared list.
        /// </summary>
        public void add_MouseUp(_IMpsViewerEvents_MouseUpEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The MouseUp field is the only one set, which is what lets remove_MouseUp tell
                // this helper apart from others.
                sinkHelper.m_MouseUpDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a MouseUp handler by delegate equality. A call with a handler that was
        /// added through a different event's accessor does not match, because that helper's MouseUp
        /// field is null.
        /// </summary>
        public void remove_MouseUp(_IMpsViewerEvents_MouseUpEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_MouseUpDelegate != null) 
                                        && sinkHelper.m_MouseUpDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Releasing here means the next subscription of any kind must be
                                // able to reach the container again through the weak reference.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a ZoomChanged handler. Like the other add_ accessors, it throws whatever Init
        /// or Advise throws and leaves no partial entry in the list.
        /// </summary>
        public void add_ZoomChanged(_IMpsViewerEvents_ZoomChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Storing the handler on the helper is the only link between this subscription and
                // its delegate; the provider keeps no separate table of delegates.
                sinkHelper.m_ZoomChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a ZoomChanged handler, removing at most one helper and releasing the
        /// connection point only if the list has become empty.
        /// </summary>
        public void remove_ZoomChanged(_IMpsViewerEvents_ZoomChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            // Equals on delegates compares the method and target, so handlers
                            // created from different objects' methods of the same name do not
                            // match.
                            if (((sinkHelper.m_ZoomChangedDelegate != null) 
                                        && sinkHelper.m_ZoomChangedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a KeyDown handler by advising a new helper on the shared connection point and
        /// recording its cookie and delegate.
        /// </summary>
        public void add_KeyDown(_IMpsViewerEvents_KeyDownEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_KeyDownDelegate = handler;
                // After this append, the helper stays in the list until a matching remove_KeyDown,
                // the last-helper release or ReleaseSinks drops it.
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a KeyDown handler. If the provider has no subscriptions, the list is null
        /// and the call is a no-op rather than an error.
        /// </summary>
        public void remove_KeyDown(_IMpsViewerEvents_KeyDownEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_KeyDownDelegate != null) 
                                        && sinkHelper.m_KeyDownDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // For example, if a single KeyDown handler was the only
                                // subscription, the count is 1. After its Unadvise, the connection
                                // point is released and both fields become null.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a KeyPress handler. As everywhere in this class, a fresh helper is created
        /// for every call, even when the same delegate is already subscribed.
        /// </summary>
        public void add_KeyPress(_IMpsViewerEvents_KeyPressEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the KeyPress delegate is stored on this helper.
                sinkHelper.m_KeyPressDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a KeyPress handler, withdrawing the cookie of the first equal helper and
        /// stopping there.
        /// </summary>
        public void remove_KeyPress(_IMpsViewerEvents_KeyPressEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_KeyPressDelegate != null) 
                                        && sinkHelper.m_KeyPressDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // The release happens inside the loop and is immediately followed
                                // by the break, so the nulled list is not read again in this call.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a KeyUp handler, creating the connection point first when none is held, so it
        /// may be the call that starts event delivery for the whole provider.
        /// </summary>
        public void add_KeyUp(_IMpsViewerEvents_KeyUpEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // This helper answers only to remove_KeyUp, since that accessor is the only one
                // that checks this field.
                sinkHelper.m_KeyUpDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a KeyUp handler by delegate equality, withdrawing one registration per
        /// call.
        /// </summary>
        public void remove_KeyUp(_IMpsViewerEvents_KeyUpEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_KeyUpDelegate != null) 
                                        && sinkHelper.m_KeyUpDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // The connection point is kept while any helper of any kind
                                // remains, because all kinds share it.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes an OffsetChanged handler with a new helper, advised under the provider lock,
        /// whose cookie is kept for later withdrawal.
        /// </summary>
        public void add_OffsetChanged(_IMpsViewerEvents_OffsetChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The OffsetChanged field alone is set, leaving the other delegate slots of this
                // helper null.
                sinkHelper.m_OffsetChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes an OffsetChanged handler. When no helper matches, the loop ends after
        /// checking every index, and nothing is removed or released.
        /// </summary>
        public void remove_OffsetChanged(_IMpsViewerEvents_OffsetChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_OffsetChangedDelegate != null) 
                                        && sinkHelper.m_OffsetChangedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // This is the point where the provider gives up the connection
                                // point without Dispose being called.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a MouseDoubleClick handler in the same way: lazy Init, Advise of a new
        /// helper, then cookie, delegate and list entry recorded under the lock.
        /// </summary>
        public void add_MouseDoubleClick(_IMpsViewerEvents_MouseDoubleClickEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the MouseDoubleClick delegate is set on this helper.
                sinkHelper.m_MouseDoubleClickDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes the earliest MouseDoubleClick helper equal to the given handler and
        /// releases the shared connection point if no helpers remain.
        /// </summary>
        public void remove_MouseDoubleClick(_IMpsViewerEvents_MouseDoubleClickEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_MouseDoubleClickDelegate != null) 
                                        && sinkHelper.m_MouseDoubleClickDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // With two subscriptions of any kinds, removing one sees a count
                                // of 2 and skips this release.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a MouseLeave handler. Calling it after Dispose is allowed: the nulled
        /// connection point makes it run Init again, provided the container is still alive.
        /// </summary>
        public void add_MouseLeave(_IMpsViewerEvents_MouseLeaveEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The helper records the MouseLeave handler only.
                sinkHelper.m_MouseLeaveDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a MouseLeave handler. After Dispose the list is null, so this is a no-op.
        /// </summary>
        public void remove_MouseLeave(_IMpsViewerEvents_MouseLeaveEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_MouseLeaveDelegate != null) 
                                        && sinkHelper.m_MouseLeaveDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Both fields are nulled together, keeping the rule that the list
                                // exists only while a connection point is held.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a MouseHover handler through its own helper and cookie on the shared
        /// connection point.
        /// </summary>
        public void add_MouseHover(_IMpsViewerEvents_MouseHoverEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The MouseHover field is the one remove_MouseHover checks.
                sinkHelper.m_MouseHoverDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a MouseHover handler, scanning from the oldest helper and stopping at the
        /// first equal delegate.
        /// </summary>
        public void remove_MouseHover(_IMpsViewerEvents_MouseHoverEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_MouseHoverDelegate != null) 
                                        && sinkHelper.m_MouseHoverDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // The list is known to be empty at this point, because the
                                // snapshot counted only the helper just removed.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a MouseEnter handler, advising a new helper even when an equal handler is
        /// already attached.
        /// </summary>
        public void add_MouseEnter(_IMpsViewerEvents_MouseEnterEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only this helper's MouseEnter field holds the handler.
                sinkHelper.m_MouseEnterDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a MouseEnter handler. It removes the first equal helper, withdraws its
        /// cookie, and releases the connection point if the list has become empty.
        /// </summary>
        public void remove_MouseEnter(_IMpsViewerEvents_MouseEnterEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_MouseEnterDelegate != null) 
                                        && sinkHelper.m_MouseEnterDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Any later add_ call after this release runs Init again.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a ZoneDeleted2 handler. It is independent of add_ZoneDeleted: each uses its
        /// own delegate field, so removing one never withdraws the other.
        /// </summary>
        public void add_ZoneDeleted2(_IMpsViewerEvents_ZoneDeleted2EventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The ZoneDeleted2 field is the only one set, which keeps this helper apart from
                // ZoneDeleted helpers.
                sinkHelper.m_ZoneDeleted2Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a ZoneDeleted2 handler, matching only the ZoneDeleted2 field of each
        /// helper.
        /// </summary>
        public void remove_ZoneDeleted2(_IMpsViewerEvents_ZoneDeleted2EventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_ZoneDeleted2Delegate != null) 
                                        && sinkHelper.m_ZoneDeleted2Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // For example, if ZoneDeleted and ZoneDeleted2 handlers are both
                                // attached, removing this one sees a count of 2 and leaves the
                                // connection point open.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes an AnnotationAdded handler with a new helper, advised and recorded under the
        /// provider lock.
        /// </summary>
        public void add_AnnotationAdded(_IMpsViewerEvents_AnnotationAddedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // This helper carries the AnnotationAdded handler only.
                sinkHelper.m_AnnotationAddedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes an AnnotationAdded handler, removing at most one matching helper per call.
        /// </summary>
        public void remove_AnnotationAdded(_IMpsViewerEvents_AnnotationAddedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_AnnotationAddedDelegate != null) 
                                        && sinkHelper.m_AnnotationAddedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // The shared connection point is released only once the last
                                // helper of any kind is gone.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes an AnnotationDeleted handler, creating the connection point first when none
        /// is held.
        /// </summary>
        public void add_AnnotationDeleted(_IMpsViewerEvents_AnnotationDeletedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the AnnotationDeleted field is set on this helper.
                sinkHelper.m_AnnotationDeletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes an AnnotationDeleted handler. Helpers for AnnotationDeleted2 are not
        /// matched here, because their AnnotationDeleted field is null.
        /// </summary>
        public void remove_AnnotationDeleted(_IMpsViewerEvents_AnnotationDeletedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_AnnotationDeletedDelegate != null) 
                                        && sinkHelper.m_AnnotationDeletedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // A count of 1 before removal means the list is now empty, so the
                                // connection point is released.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes an AnnotationMoved handler with its own advised helper and stored cookie.
        /// </summary>
        public void add_AnnotationMoved(_IMpsViewerEvents_AnnotationMovedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // This helper records the AnnotationMoved handler only.
                sinkHelper.m_AnnotationMovedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes an AnnotationMoved handler, stopping after the first helper whose delegate
        /// is equal.
        /// </summary>
        public void remove_AnnotationMoved(_IMpsViewerEvents_AnnotationMovedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_AnnotationMovedDelegate != null) 
                                        && sinkHelper.m_AnnotationMovedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // While other helpers remain, only this cookie is withdrawn.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes an AnnotationSelectionChanged handler, separate from the zone and general
        /// selection subscriptions, each of which uses its own field.
        /// </summary>
        public void add_AnnotationSelectionChanged(_IMpsViewerEvents_AnnotationSelectionChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the AnnotationSelectionChanged delegate is stored on this helper.
                sinkHelper.m_AnnotationSelectionChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes an AnnotationSelectionChanged handler by delegate equality. A handler that
        /// was attached twice needs two calls.
        /// </summary>
        public void remove_AnnotationSelectionChanged(_IMpsViewerEvents_AnnotationSelectionChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_AnnotationSelectionChangedDelegate != null) 
                                        && sinkHelper.m_AnnotationSelectionChangedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Emptiness is judged from the count taken before RemoveAt.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes an AnnotationDeleted2 handler with its own helper, independent of any
        /// AnnotationDeleted subscription.
        /// </summary>
        public void add_AnnotationDeleted2(_IMpsViewerEvents_AnnotationDeleted2EventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the AnnotationDeleted2 field is set on this helper.
                sinkHelper.m_AnnotationDeleted2Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes an AnnotationDeleted2 handler, matching only that field of each helper.
        /// </summary>
        public void remove_AnnotationDeleted2(_IMpsViewerEvents_AnnotationDeleted2EventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_AnnotationDeleted2Delegate != null) 
                                        && sinkHelper.m_AnnotationDeleted2Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // The connection point is released only when this was the last
                                // subscription.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes an AnnotationOpened handler by advising a new helper and appending it to the
        /// shared list.
        /// </summary>
        public void add_AnnotationOpened(_IMpsViewerEvents_AnnotationOpenedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // This helper carries only the AnnotationOpened handler.
                sinkHelper.m_AnnotationOpenedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes an AnnotationOpened handler, removing the earliest equal helper and
        /// withdrawing its cookie.
        /// </summary>
        public void remove_AnnotationOpened(_IMpsViewerEvents_AnnotationOpenedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_AnnotationOpenedDelegate != null) 
                                        && sinkHelper.m_AnnotationOpenedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // If other helpers remain, the connection point stays open.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a SelectedZonesMoved handler; as with every add_ accessor, a failed Advise
        /// leaves nothing recorded.
        /// </summary>
        public void add_SelectedZonesMoved(_IMpsViewerEvents_SelectedZonesMovedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the SelectedZonesMoved field is set on this helper.
                sinkHelper.m_SelectedZonesMovedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a SelectedZonesMoved handler, removing at most one equal helper.
        /// </summary>
        public void remove_SelectedZonesMoved(_IMpsViewerEvents_SelectedZonesMovedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_SelectedZonesMovedDelegate != null) 
                                        && sinkHelper.m_SelectedZonesMovedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Releasing here returns the provider to its never-subscribed
                                // state.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Subscribes a SelectionChanged handler through its own helper. This is distinct from the
        /// zone and annotation selection subscriptions, each of which checks a different delegate
        /// field.
        /// </summary>
        public void add_SelectionChanged(_IMpsViewerEvents_SelectionChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IMpsViewerEvents_SinkHelper sinkHelper = new _IMpsViewerEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Only the SelectionChanged delegate is stored on this helper.
                sinkHelper.m_SelectionChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Unsubscribes a SelectionChanged handler by delegate equality and releases the shared
        /// connection point if no subscriptions remain.
        /// </summary>
        public void remove_SelectionChanged(_IMpsViewerEvents_SelectionChangedEventHandler handler) {
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    int tmpCommon = 0;
                    if ((tmpCommon < tmpEventSinkCount)) {
                        do {
                            _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                            if (((sinkHelper.m_SelectionChangedDelegate != null) 
                                        && sinkHelper.m_SelectionChangedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(tmpCommon);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // For example, a count of 1 means the removed helper was the only
                                // subscription, so the connection point is released.
                                if ((tmpEventSinkCount <= 1)) {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpCommon = (tmpCommon + 1);
                        }
                        while ((tmpCommon < tmpEventSinkCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
        
        /// <summary>
        /// Stores only a weak reference to the container, and looks nothing up yet; the connection
        /// point is found on the first subscription. The cast runs here, so an object that does not
        /// support IConnectionPointContainer fails at construction with InvalidCastException rather
        /// than at the first add_ call.
        /// </summary>
        public _IMpsViewerEvents_EventProvider(object pContainer) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pContainer)), false);
        }
        
        /// <summary>
        /// Withdraws every subscription and releases the connection point, then suppresses
        /// finalization for this instance.
        /// </summary>
        public void Dispose() {
            // Calling Dispose twice is harmless: the second ReleaseSinks finds the connection
            // point already null and does nothing.
            this.ReleaseSinks();
            System.GC.SuppressFinalize(this);
        }
        
        /// <summary>
        /// Unadvises every helper and releases the connection point under the provider's lock,
        /// returning the provider to its never-subscribed state.
        /// </summary>
        private void ReleaseSinks() {
            // ReleaseSinks takes the same lock as the accessors, so it cannot run in the middle of
            // an add_ or remove_ call.
            object obj2 = this;
            System.Threading.Monitor.Enter(obj2);
            try {
                // A null connection point means nothing is subscribed, or the last subscription
                // was already removed, so there is nothing to withdraw.
                if ((this.m_ConnectionPoint != null)) {
                    // The list is relied on to be non-null here because it is set and cleared
                    // together with the connection point.
                    int tmpEventSinkCount = this.m_aEventSinkHelpers.Count;
                    // Every helper is unadvised by its stored cookie, whatever event it was
                    // subscribed for; the list itself is not emptied item by item but dropped
                    // afterwards.
                    for (int tmpCommon = 0; tmpCommon < tmpEventSinkCount; tmpCommon++) {
                        _IMpsViewerEvents_SinkHelper sinkHelper = ((_IMpsViewerEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpCommon]));
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                    }
                    // The connection point is released after all cookies are withdrawn. If any
                    // Unadvise throws, the loop stops, the release is skipped and both fields keep
                    // their values.
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                System.Threading.Monitor.Exit(obj2);
            }
        }
    }
}
