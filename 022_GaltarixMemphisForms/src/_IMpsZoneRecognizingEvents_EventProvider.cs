/*
 * Connects .NET event subscriptions for two events to a COM connection point. Each added delegate
 * gets its own sink helper, which is advised on the connection point, and the returned cookie is
 * stored so that removing the delegate can unadvise it. The connection point is looked up lazily
 * on the first subscription, from a container held only by weak reference. It is released when the
 * last helper is removed or when the object is disposed. Every add, remove and dispose call runs
 * under a lock on this instance, which guards the connection point and the helper list.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace Galtarix.Memphis.Forms {
    internal sealed partial class _IMpsZoneRecognizingEvents_EventProvider : _IMpsZoneRecognizingEvents_Event, IDisposable
    {
        /// <summary>
        /// Held weakly, so Init can read Target only while the container is still reachable at the
        /// first subscription.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// One sink helper per subscribed delegate, for either event; it is null until Init runs
        /// and again after the last removal.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means no subscription is live; the add methods check it to decide whether Init must
        /// run first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Must run under the instance lock. It asks the container for the connection point
        /// matching the GUID built from these bytes, then starts an empty helper list.
        /// </summary>
        void Init()
        {
            IConnectionPoint tmpCP = null;
            Guid tmp = new Guid(new Byte[] { 
               109,
               54,
               246,
               236,
               93,
               95,
               142,
               75,
               144,
               28,
               181,
               234,
               59,
               73,
               170,
               140
            });
            ((IConnectionPointContainer)(m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref tmp, out tmpCP);
            m_ConnectionPoint = (IConnectionPoint)tmpCP;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Every call adds a new helper and a new advise, even for a delegate that is already
        /// subscribed, so adding one delegate twice needs two removals.
        /// </summary>
        public void add_OnGetRecogProfileByID(_IMpsZoneRecognizingEvents_OnGetRecogProfileByIDEventHandler subscriberDelegate)
        {
            Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null)
                    Init();

                _IMpsZoneRecognizingEvents_SinkHelper helper = new _IMpsZoneRecognizingEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the COM source, which fills in the cookie that
                // identifies this connection for Unadvise.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnGetRecogProfileByIDDelegate = subscriberDelegate;
                m_aEventSinkHelpers.Add(helper);
            } finally {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes at most one helper: the first one whose delegate for this event equals the given
        /// one. If nothing matches, it does nothing.
        /// </summary>
        public void remove_OnGetRecogProfileByID(_IMpsZoneRecognizingEvents_OnGetRecogProfileByIDEventHandler subscriberDelegate)
        {
            Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null)
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _IMpsZoneRecognizingEvents_SinkHelper helper = (_IMpsZoneRecognizingEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // The null check skips helpers that were created for the other event,
                        // since each helper has only one delegate set.
                        if (helper.m_OnGetRecogProfileByIDDelegate != null && helper.m_OnGetRecogProfileByIDDelegate.Equals(subscriberDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // helperCount was read before RemoveAt. With 2 helpers, removing one
                            // leaves the connection in place; with 1 helper, the list is now
                            // empty, so the connection point is released and the next add runs
                            // Init again.
                            if (helperCount == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            } finally {
                Monitor.Exit(this);
            }
        }

        public void add_OnGetRecogProfileByGuid(_IMpsZoneRecognizingEvents_OnGetRecogProfileByGuidEventHandler subscriberDelegate)
        {
            Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null)
                    Init();

                _IMpsZoneRecognizingEvents_SinkHelper helper = new _IMpsZoneRecognizingEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnGetRecogProfileByGuidDelegate = subscriberDelegate;
                m_aEventSinkHelpers.Add(helper);
            } finally {
                Monitor.Exit(this);
            }
        }

        public void remove_OnGetRecogProfileByGuid(_IMpsZoneRecognizingEvents_OnGetRecogProfileByGuidEventHandler subscriberDelegate)
        {
            Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null)
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _IMpsZoneRecognizingEvents_SinkHelper helper = (_IMpsZoneRecognizingEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Same matching as the other remove method, but on the Guid-event
                        // delegate.
                        if (helper.m_OnGetRecogProfileByGuidDelegate != null && helper.m_OnGetRecogProfileByGuidDelegate.Equals(subscriberDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (helperCount == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            } finally {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast makes construction fail at once for any object that is not a connection point
        /// container.
        /// </summary>
        public _IMpsZoneRecognizingEvents_EventProvider(Object container)
        {
            m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)container);
        }

        /// <summary>
        /// Unadvises every remaining helper, then releases the connection point. Calling it a
        /// second time finds the connection point null and skips that work.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                if (m_ConnectionPoint != null)
                {
                    foreach (_IMpsZoneRecognizingEvents_SinkHelper helper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            // Stops the runtime from running any finalizer for this object, since the connection
            // has already been torn down.
            GC.SuppressFinalize(this);
        }
    }
}
