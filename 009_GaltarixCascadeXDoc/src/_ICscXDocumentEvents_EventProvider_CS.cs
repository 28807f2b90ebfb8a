/*
 * Routes document event subscriptions from .NET handlers to COM connection-point events on a
 * container object, which is held only through a weak reference. Every event's add and remove
 * accessors share one connection point and one list of sink helpers, and all of them lock on the
 * same instance. The first add of any event calls Init, which looks up the connection point for a
 * fixed interface ID and starts the list. Each add then advises a new sink helper and records its
 * cookie and handler. A remove unadvises the first matching helper, and removing the very last
 * helper releases the connection point so that the next add starts over from Init.
 */
using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.XDoc
{
internal sealed partial class _ICscXDocumentEvents_EventProvider : 
_ICscXDocumentEvents_Event,IDisposable
    {
    /// <summary>
    /// Held weakly so that this provider does not keep the container alive. Init therefore reads it
    /// through Target each time it runs, rather than caching a strong reference.
    /// </summary>
    private System.WeakReference m_wkConnectionPointContainer;
    /// <summary>
    /// Shared by every event. It holds one sink helper per successful add, in the order they were
    /// added. It is null before the first add and again after the last remove.
    /// </summary>
    private System.Collections.ArrayList m_aEventSinkHelpers;
    /// <summary>
    /// Shared by every event. Null doubles as the "not initialized" flag that makes an add call
    /// Init. Whenever this field is null, the helper list is null too, so Init may safely replace
    /// the list.
    /// </summary>
    private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
    /// <summary>
    /// Runs only from an add accessor, under the instance lock, and only while m_ConnectionPoint is
    /// null. It looks up the connection point for one fixed event interface and starts an empty
    /// helper list.
    /// </summary>
    private void Init()
        {
        System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
        // This is the interface identifier passed to FindConnectionPoint. The container answers
        // with its connection point for the event interface that carries this ID.
        Guid tmpIID = new Guid(
            0xF7EC2B16, 0xD083, 0x40D0, 0xB4, 0x7C, 0xE6, 0x46, 0x21, 0x0E, 0x0A, 0x38);
        System.Runtime.InteropServices.ComTypes.
        IConnectionPointContainer tmpWkConnectionPointContainer;
        // Target becomes null once the container has been collected, because the weak reference
        // does not keep it alive. The container must still be alive when the first handler is
        // added, or the FindConnectionPoint call below fails on a null reference.
        tmpWkConnectionPointContainer = 
        ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)
        (m_wkConnectionPointContainer.Target));
        // Through COM interop, a failing FindConnectionPoint surfaces as an exception, for example
        // when the container does not offer this interface. In that case m_ConnectionPoint stays
        // null and the list is left as it was, so a later add simply retries Init.
        tmpWkConnectionPointContainer.FindConnectionPoint(ref tmpIID,out tmpConnectionPoint);
        m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.
        IConnectionPoint)(tmpConnectionPoint));
        // The list is created only after a connection point was found. This keeps the rule that a
        // list exists whenever a connection point does, which the add accessors rely on when they
        // call Add without a null check.
        m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
    /// <summary>
    /// Each add makes its own COM subscription: a new helper is advised and gets its own cookie.
    /// Adding the same handler twice therefore yields two helpers and two connections, and each
    /// remove undoes only one of them.
    /// </summary>
    public event _ICscXDocumentEvents_FieldTextChangedEventHandler
        FieldTextChanged
        {
        add
            {
            // Every accessor of every event takes this same lock, so adds and removes on different
            // events are serialized against one another. Enter sits before the try, so an Enter
            // that fails leaves nothing for the finally to release.
            System.Threading.Monitor.Enter(this);
            try
                {
                // A null connection point means nothing is subscribed yet, or the last
                // subscription was removed. In both cases Init finds the connection point again
                // and starts with an empty list.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                // The helper itself is passed as the sink object. The returned cookie identifies
                // this one connection among all the others advised on the same connection point.
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                // The cookie is kept on the helper because the remove accessor must pass exactly
                // this value to Unadvise to cut this connection and no other.
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Within this code, only this accessor assigns m_FieldTextChangedDelegate. The
                // remove loop below uses that field to pick out this event's helpers from a list
                // shared with other events.
                tmpSinkHelper.m_FieldTextChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // A null list means no handler of any event is subscribed, so the remove does
                // nothing. Removing a handler that was never added also ends without any change,
                // because the loop finds no match.
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    // The count is read once, before anything is removed. It is never refreshed,
                    // which is fine because the loop breaks right after RemoveAt and never reads a
                    // shifted index.
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Delegate Equals compares target and method, and for multicast delegates
                        // the whole invocation list. A separately built delegate for the same
                        // method on the same object therefore matches. Passing null never matches,
                        // because Equals(null) is false.
                        if(tmpSinkHelper.m_FieldTextChangedDelegate!=null&&
                            tmpSinkHelper.m_FieldTextChangedDelegate.Equals(value))
                            {
                            // The helper leaves the list before Unadvise runs. The cookie is still
                            // available from the local tmpSinkHelper variable.
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The count is the list size before this removal and includes helpers
                            // of all events. Example: with one FieldTextChanged handler and one
                            // DocumentSaved handler, removing FieldTextChanged sees 2 and keeps
                            // the connection point. Removing DocumentSaved afterwards sees 1 and
                            // releases it.
                            if(tmpSinkHelperCount <= 1)
                                {
                                // This drops this wrapper's reference to the connection point.
                                // Clearing both fields together returns the provider to its
                                // starting state, so the next add of any event calls Init again.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            // The loop stops at the first match, so one remove undoes exactly one
                            // add, even when the same handler was added several times.
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_FieldStateChangedEventHandler
        FieldStateChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // If another event already has a subscriber, the connection point exists and this
                // add reuses it. Only one connection point is ever held at a time, whichever event
                // triggered Init.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only this field is set on the new helper in this code. The remove loops of the
                // other events test their own fields, so they pass over this helper.
                tmpSinkHelper.m_FieldStateChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // The list may hold helpers of many events in mixed order. The null test
                        // lets helpers that carry no FieldStateChanged handler be skipped without
                        // calling Equals on a null reference.
                        if(tmpSinkHelper.m_FieldStateChangedDelegate!=null&&
                            tmpSinkHelper.m_FieldStateChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The same pre-removal, all-events count decides release here.
                            // Removing the last FieldStateChanged handler therefore keeps the
                            // connection point while any other event still has a helper.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableCellTextChangedEventHandler
        TableCellTextChanged
        {
        // Example: three adds of this event on an empty provider call Init once. They leave three
        // helpers at indices 0, 1 and 2, each holding its own cookie.
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                // Advise runs while the lock is held. Another thread adding a handler waits until
                // this helper is registered and stored in the list.
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_TableCellTextChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // The search runs linearly from index 0. With this event's helpers ordered
                        // [A, B, A], removing A takes out index 0 and leaves [B, A].
                        if(tmpSinkHelper.m_TableCellTextChangedDelegate!=null&&
                            tmpSinkHelper.m_TableCellTextChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Because the loop breaks right after this branch, the stale count
                            // only ever feeds this one test and is never used as a bound again.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableCellStateChangedEventHandler
        TableCellStateChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // The null check and Init's assignment happen under the same lock. Two threads
                // adding handlers at once therefore cannot both see null and both call Init.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // The exact delegate given to add is stored here. Remove later compares against it
                // with Equals rather than by reference.
                tmpSinkHelper.m_TableCellStateChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // A helper whose field for this event holds a different handler is
                        // skipped, and the loop moves on to the next index.
                        if(tmpSinkHelper.m_TableCellStateChangedDelegate!=null&&
                            tmpSinkHelper.m_TableCellStateChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if(tmpSinkHelperCount <= 1)
                                {
                                // A reference released with ReleaseComObject must not be used
                                // again, which is why m_ConnectionPoint is cleared immediately
                                // afterwards.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableRowAddedEventHandler
        TableRowAdded
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // This lazy step means merely constructing the provider never touches the
                // container. The first subscription of any event pays for the lookup.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                // The initial 0 only gives the variable a value. Advise overwrites it with the
                // cookie the connection point assigns.
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_TableRowAddedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        if(tmpSinkHelper.m_TableRowAddedDelegate!=null&&
                            tmpSinkHelper.m_TableRowAddedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            // Unadvise tells the connection point to stop calling the helper
                            // identified by the cookie saved at add time. Other helpers on the
                            // same connection point stay advised.
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: a TableRowAdded helper and a TableCellChanged helper are
                            // both listed. Removing the TableRowAdded handler reads a count of 2,
                            // so only this one connection is cut.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableRowDeletedEventHandler
        TableRowDeleted
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // Whether the list is created here or an existing one is reused, Add on the next
                // lines always has a non-null list to write into.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Each helper carries exactly one handler. Subscribing the same method to this
                // event and to TableRowAdded creates two helpers on the same connection point.
                tmpSinkHelper.m_TableRowDeletedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        if(tmpSinkHelper.m_TableRowDeletedDelegate!=null&&
                            tmpSinkHelper.m_TableRowDeletedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: the list holds only one TableRowDeleted helper, so the
                            // count is 1. After Unadvise, the connection point is released and
                            // both fields become null.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableRowsClearedEventHandler
        TableRowsCleared
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // After a full release, this check sees null again. Subscribing once more
                // therefore looks the connection point up anew through the weak reference.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // The handler is stored after Advise succeeds. If Advise throws, nothing reaches
                // the list and the finally still releases the lock.
                tmpSinkHelper.m_TableRowsClearedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // Guarding on the list, not on the connection point, is enough: the two are
                // non-null together, so m_ConnectionPoint can be used inside this block without
                // another check.
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        if(tmpSinkHelper.m_TableRowsClearedDelegate!=null&&
                            tmpSinkHelper.m_TableRowsClearedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // A count of 0 cannot reach this branch, because the loop body never
                            // runs on an empty list. In practice, the ≤ 1 test fires only when the
                            // count was exactly 1.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_DocumentStateChangedEventHandler
        DocumentStateChanged
        {
        // This uses the same lazy Init, advise and append sequence as the other events. The only
        // difference is which handler field of the helper is filled.
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_DocumentStateChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    // The count covers the whole shared list, not only this event's helpers.
                    // Release therefore depends on the total number of subscriptions.
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // If the same handler was added to this event twice, only the earlier
                        // helper matches here. The later one stays advised until a second remove.
                        if(tmpSinkHelper.m_DocumentStateChangedDelegate!=null&&
                            tmpSinkHelper.m_DocumentStateChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_DocumentSavedEventHandler
        DocumentSaved
        {
        add
            {
            // Because every event takes this same lock, a remove on another event cannot null the
            // connection point between the null check below and the Advise call.
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_DocumentSavedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // The handler stored on this helper is compared against the argument. Two
                        // distinct lambdas with identical bodies usually compare unequal, so the
                        // exact instance given to add should be passed to remove.
                        if(tmpSinkHelper.m_DocumentSavedDelegate!=null&&
                            tmpSinkHelper.m_DocumentSavedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: with helpers for DocumentSaved and TableRowAdded, removing
                            // the DocumentSaved handler sees a count of 2. It only unadvises, and
                            // the shared connection point stays.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_PageStructureChangedEventHandler
        PageStructureChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // If Init throws here, the add fails before any helper exists. The lock is still
                // released by the finally.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                // The cookie and handler are recorded only after Advise returns, so the list never
                // holds a helper that lacks its cookie.
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_PageStructureChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // The remove may run for a handler that was never added or was already removed. In
                // that case the loop ends without changing the list or the connection point.
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        if(tmpSinkHelper.m_PageStructureChangedDelegate!=null&&
                            tmpSinkHelper.m_PageStructureChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Only the subscription count matters here. Which event the last
                            // remaining helper belonged to has no effect on when the connection
                            // point is released.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableRowMovedEventHandler
        TableRowMoved
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_TableRowMovedDelegate = value;
                // Appending keeps subscription order. Because the remove loops search from index
                // 0, the oldest matching subscription is the one removed first.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // A helper appears only once in the list, so a match here refers to one
                        // connection with one cookie.
                        if(tmpSinkHelper.m_TableRowMovedDelegate!=null&&
                            tmpSinkHelper.m_TableRowMovedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if(tmpSinkHelperCount <= 1)
                                {
                                // ReleaseComObject is called only after the last Unadvise, so no
                                // helper is still advised through this connection point when it is
                                // released.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableRowsSwappedEventHandler
        TableRowsSwapped
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // A connection point found by an earlier Init stays in use until the list empties,
                // however many events are added or removed in between.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_TableRowsSwappedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    // The loop bound is the count read before any change. This is correct because
                    // at most one element is removed before the break.
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        if(tmpSinkHelper.m_TableRowsSwappedDelegate!=null&&
                            tmpSinkHelper.m_TableRowsSwappedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: the list holds [TableRowsSwapped helper, FieldAdded helper]
                            // and this handler is at index 0. The count is 2, so after RemoveAt
                            // and Unadvise the FieldAdded helper stays at index 0 and keeps the
                            // connection point in use.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event
  _ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler
        DocumentNextValidationInstanceChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_ConnectionPoint == null)
                    {
                    // Init replaces m_aEventSinkHelpers with a new list. That is safe here because
                    // it runs only while the connection point is null, and in that state the list
                    // is null as well.
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // If the same delegate is also subscribed to other events, each subscription is
                // held by its own helper, and each must be removed separately.
                tmpSinkHelper.m_DocumentNextValidationInstanceChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // This field is checked for null first so that Equals is never called on
                        // an empty field of a helper belonging to another event.
                        if(tmpSinkHelper.m_DocumentNextValidationInstanceChangedDelegate!=null&&
                            tmpSinkHelper.m_DocumentNextValidationInstanceChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Release here ends every COM subscription held by this provider,
                            // because this branch is reached only when no other helper of any
                            // event remains.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_FieldVerifiedChangedEventHandler
        FieldVerifiedChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // When the list already has helpers, this check is false and Init is skipped. The
                // existing list and connection point keep their state.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                // Each cookie belongs to one helper. Cookies from different adds are never shared,
                // so removing one handler cannot unadvise another.
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_FieldVerifiedChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Multicast handlers must match with the same invocation list in the same
                        // order. Removing only part of a combined delegate finds no helper.
                        if(tmpSinkHelper.m_FieldVerifiedChangedDelegate!=null&&
                            tmpSinkHelper.m_FieldVerifiedChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // With helpers of several events still listed, the count exceeds 1, so
                            // the connection point and list stay in place for the remaining
                            // subscribers.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler
        DocumentVerifiedChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // This check and the Advise below work on the one connection point shared by all
                // events. Subscribers of this event and of any other event are advised on the same
                // object.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // The handler rides on the helper, which is the object the connection point calls.
                // The provider itself holds no delegate field for any event.
                tmpSinkHelper.m_DocumentVerifiedChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Example: the list holds [FieldAdded helper, DocumentVerifiedChanged
                        // helper H]. Index 0 fails the null test for this field, and index 1
                        // matches and is removed.
                        if(tmpSinkHelper.m_DocumentVerifiedChangedDelegate!=null&&
                            tmpSinkHelper.m_DocumentVerifiedChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // After this removal, if the count was 1, the provider holds no COM
                            // references through this connection point at all.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_FieldChangedEventHandler
        FieldChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // On the first add after a complete release, Init runs again and reads the weak
                // reference. The container must still be alive at that point.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Like every accessor here, this sets only its own handler field, and the helper
                // keeps one handler for its whole lifetime.
                tmpSinkHelper.m_FieldChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Handlers subscribed to FieldChanged are matched only against this field.
                        // The same method subscribed to TableCellChanged is therefore left alone.
                        if(tmpSinkHelper.m_FieldChangedDelegate!=null&&
                            tmpSinkHelper.m_FieldChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The count here is taken across all events, so a list holding one
                            // FieldChanged helper and nothing else meets the test and triggers
                            // release.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_TableCellChangedEventHandler
        TableCellChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // The shared list must exist before the Add below. Init guarantees that whenever
                // it had to create the connection point.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_TableCellChangedDelegate = value;
                // After this line the helper is both advised and listed. A later remove finds it
                // by its handler and unadvises it by its cookie.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // The first matching helper wins, even if more helpers for the same
                        // handler follow later in the list.
                        if(tmpSinkHelper.m_TableCellChangedDelegate!=null&&
                            tmpSinkHelper.m_TableCellChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Release ties the lifetime of the connection point to the shared list
                            // becoming empty, not to the removal of any particular event's
                            // handlers.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_DocumentClassChangedEventHandler
        DocumentClassChanged
        {
        add
            {
            // The lock is on the provider instance itself. Code elsewhere that locks the same
            // object would also block these accessors.
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // The helper is stored with a field specific to this event, so the same helper
                // object type serves all events through separate fields.
                tmpSinkHelper.m_DocumentClassChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // A remove with a handler that was only subscribed to a different event
                        // finds no match here, and nothing changes.
                        if(tmpSinkHelper.m_DocumentClassChangedDelegate!=null&&
                            tmpSinkHelper.m_DocumentClassChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: a DocumentClassChanged helper is the only entry. The count
                            // is 1, so the helper is unadvised, the connection point is released,
                            // and the list is dropped.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_PageRotationChangedEventHandler
        PageRotationChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // Whether Init runs depends only on the connection point field. The list is never
                // checked on the add side.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Storing the same delegate instance as the one given to add lets a later remove
                // find it by equality, even if the caller holds a different copy of the same
                // delegate.
                tmpSinkHelper.m_PageRotationChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // The helper is cast from the untyped ArrayList entry. Every entry is a
                        // sink helper, because only add accessors put items in the list.
                        if(tmpSinkHelper.m_PageRotationChangedDelegate!=null&&
                            tmpSinkHelper.m_PageRotationChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // This single shared count is why releasing follows the total number
                            // of subscriptions across all event types.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_DocumentModifiedEventHandler
        DocumentModified
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // If no event currently has a subscriber, this add re-creates the whole
                // subscription state from the container.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // The helper keeps this handler as long as it is listed. Removing it drops the
                // provider's reference to the handler.
                tmpSinkHelper.m_DocumentModifiedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Equality is by delegate value, not by the order of adds. Any of several
                        // identical subscriptions can be matched, but the loop always takes the
                        // first.
                        if(tmpSinkHelper.m_DocumentModifiedDelegate!=null&&
                            tmpSinkHelper.m_DocumentModifiedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // As in every remove here, the count reflects the entire list. The
                            // connection point is kept until the final subscription of any event
                            // goes away.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Clearing the field is what makes the next add call Init again,
                                // instead of advising on a released object.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event
  _ICscXDocumentEvents_ForceClassificationOnlineLearningChangedEventHandler
        ForceClassificationOnlineLearningChanged
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // The same lazy start applies here as for every other event. No per-event
                // connection point exists, only the shared one.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only this event's add assigns this field in this code, so only this event's
                // remove loop can match the helper.
                tmpSinkHelper.m_ForceClassificationOnlineLearningChangedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Both conditions must hold. A helper whose field for this event is null
                        // is passed over before any Equals call.
                        if(tmpSinkHelper.m_ForceClassificationOnlineLearningChangedDelegate!=null&&
                            tmpSinkHelper.m_ForceClassificationOnlineLearningChangedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: helpers of this event and of DocumentModified are listed,
                            // giving a count of 2. Removing this event's handler leaves the
                            // connection point in use.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_FieldAddedEventHandler
        FieldAdded
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // The same lock guards this check as guards the removal that clears the field. The
                // connection point cannot be released between this check and Advise.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                // The saved cookie is the only link between this helper and its COM connection.
                // Without it, the matching Unadvise in remove could not be made.
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_FieldAddedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // The same handler subscribed twice to this event leaves two helpers. Each
                        // remove call takes out the earlier one.
                        if(tmpSinkHelper.m_FieldAddedDelegate!=null&&
                            tmpSinkHelper.m_FieldAddedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // When the count read before the loop is 1, this was the last helper
                            // of any event, and the shared state is released.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_OnLoadAcquireDecryptionTokenEventHandler
        OnLoadAcquireDecryptionToken
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // A failed Init leaves the connection point null and the add throws, so no handler
                // is registered for this event.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only this event's field is set on the helper. It stays separate from the other
                // events' handlers even though they share a connection point.
                tmpSinkHelper.m_OnLoadAcquireDecryptionTokenDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // A helper is removed only if its field for this event holds a handler
                        // equal to the argument. Helpers of other events never match this test.
                        if(tmpSinkHelper.m_OnLoadAcquireDecryptionTokenDelegate!=null&&
                            tmpSinkHelper.m_OnLoadAcquireDecryptionTokenDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Unadvise has already run for this helper. Release happens afterwards
                            // only when no helper remains, so other subscriptions are never cut by
                            // this branch.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event _ICscXDocumentEvents_OnSaveAcquireDecryptionTokenEventHandler
        OnSaveAcquireDecryptionToken
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // Each event's add follows the same order: check, Init if needed, advise, record,
                // append. Changing this order in one accessor would break the rule the others rely
                // on.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // This handler is kept on the helper so that remove can match it later. The cookie
                // beside it lets remove end the connection.
                tmpSinkHelper.m_OnSaveAcquireDecryptionTokenDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Like every remove loop, this one compares only against its own field and
                        // stops at the first match.
                        if(tmpSinkHelper.m_OnSaveAcquireDecryptionTokenDelegate!=null&&
                            tmpSinkHelper.m_OnSaveAcquireDecryptionTokenDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The same shared count governs release for this event as for all
                            // others.
                            if(tmpSinkHelperCount <= 1)
                                {
                                // Release here happens inside the lock, so no add can be advising
                                // on this connection point at the same time.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            // Leaving the loop at the first match keeps later duplicate
                            // subscriptions in place until they are removed separately.
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    public event
  _ICscXDocumentEvents_DocumentValidateExecutedEventHandler
        DocumentValidateExecuted
        {
        add
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                // Subscribing to this event, like any other, can be the call that first finds the
                // connection point through Init.
                if(m_ConnectionPoint == null)
                    {
                    Init();
                    }
                _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                tmpSinkHelper = new _ICscXDocumentEvents_SinkHelper();
                System.Int32 tmpCookie;
                tmpCookie = 0;
                m_ConnectionPoint.Advise((_ICscXDocumentEvents_SinkHelper)
                (tmpSinkHelper),out tmpCookie);
                // The cookie saved here lets the matching remove unadvise exactly this helper.
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Each handler gets its own helper, so several handlers for this event become
                // several separate COM connections.
                tmpSinkHelper.m_DocumentValidateExecutedDelegate = value;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
                }finally{System.Threading.Monitor.Exit(this);}
            }
        remove
            {
            System.Threading.Monitor.Enter(this);
            try
                {
                if(m_aEventSinkHelpers != null)
                    {
                    int tmpSinkHelperCount;
                    tmpSinkHelperCount = m_aEventSinkHelpers.Count;
                    _ICscXDocumentEvents_SinkHelper tmpSinkHelper;
                    for(int helperIndex = 0;helperIndex<tmpSinkHelperCount;helperIndex++)
                        {
                        tmpSinkHelper = (_ICscXDocumentEvents_SinkHelper)
                            (m_aEventSinkHelpers[helperIndex]);
                        // Matching uses delegate equality on this event's field alone. The first
                        // equal handler found in list order is removed.
                        if(tmpSinkHelper.m_DocumentValidateExecutedDelegate!=null&&
                            tmpSinkHelper.m_DocumentValidateExecutedDelegate.Equals(value))
                            {
                            m_aEventSinkHelpers.RemoveAt(helperIndex);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: after earlier removals only this helper remains, so the
                            // count is 1. Unadvise runs, the connection point is released, and
                            // both fields are cleared.
                            if(tmpSinkHelperCount <= 1)
                                {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                }
                            break;
                            }
                        }
                    }
                }finally{System.Threading.Monitor.Exit(this);}
            }
        }
    /// <summary>
    /// This constructor keeps the container only as a weak reference, and it looks nothing up until
    /// a handler is added. The cast to IConnectionPointContainer happens here, so an object without
    /// that interface fails with InvalidCastException at construction rather than at the first add.
    /// </summary>
    public _ICscXDocumentEvents_EventProvider(Object wkConnectionPointContainer)
        {
        // Passing false keeps a short weak reference. Target turns null as soon as the container
        // is collected, rather than tracking it through finalization.
        m_wkConnectionPointContainer = new System.WeakReference((
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)
            wkConnectionPointContainer,false);
        }
    public void Dispose()
        {
        // Through reflection, this calls the Finalize method on this instance. As a virtual call
        // it runs the runtime type's override if there is one, otherwise Object.Finalize, which
        // does nothing.
        typeof(object).GetMethod("Finalize",
            BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
        // Suppressing finalization afterwards stops the garbage collector from running the same
        // cleanup a second time on this instance.
        GC.SuppressFinalize(this);
        }
    }
}
