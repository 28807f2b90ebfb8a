/*
 * Connects COM connection-point events to .NET delegates for two event interfaces: one with
 * FormatField, FormatDoubleField and FormatDateField events, and one with a Validate event. Each
 * event provider holds the event source as an IConnectionPointContainer and looks up the
 * connection point for its interface only when a handler is added and no connection is open. For
 * each added handler it creates a sink helper, registers it with Advise, and stores the returned
 * cookie next to the delegate. Removing a handler unregisters the first matching helper by its
 * cookie; when that helper was the last one, the provider also releases the connection point and
 * drops its list, so the next add runs Init again. Add, remove and Dispose all lock on the
 * provider instance, so they never overlap.
 */
namespace Galtarix.Cascade.Project {
    using System;
    
    
    /// <summary>
    ///Wrapper class for sink helper _ICscScriptFormatterEvents_SinkHelper.
    ///</summary>
    internal sealed partial class _ICscScriptFormatterEvents_EventProvider : _ICscScriptFormatterEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once from the constructor argument and read only by Init, which may run many times
        /// over the provider's life.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds one sink helper per add call, in the order they were added, even when the same
        /// handler is added twice. It is null before the first add and again after the last remove
        /// or Dispose.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// A null value means no connection is open. The add methods use this test to decide
        /// whether Init must run, and Dispose uses it to decide whether anything needs unadvising.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        ///Function to initialize the IConnectionPoint and ArrayList.
        ///</summary>
        void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pcp = null;
            // This is the interface ID of the formatter event interface, given as 16 raw bytes.
            // FindConnectionPoint uses it to select which outgoing interface to connect to.
            Guid g_IID_ICscScriptFormatterEvents = new System.Guid(new byte[] {
                        109,
                        200,
                        210,
                        49,
                        108,
                        18,
                        219,
                        69,
                        176,
                        171,
                        13,
                        15,
                        179,
                        221,
                        31,
                        215});
            m_ConnectionPointContainer.FindConnectionPoint(ref g_IID_ICscScriptFormatterEvents, out pcp);
            m_ConnectionPoint = pcp;
            // A new list is created on every Init, so no helpers carry over from an earlier
            // connection.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call advises a separate sink, so a handler added twice is invoked twice per event.
        /// The helper's other two delegates stay null.
        /// </summary>
        public void add_FormatField(_ICscScriptFormatterEvents_FormatFieldEventHandler handler)
        {
            // This is the same monitor that lock(this) in Dispose takes, so adds, removes and
            // Dispose run one at a time.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    Init();
                }
                _ICscScriptFormatterEvents_SinkHelper helper = new _ICscScriptFormatterEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the COM object and returns the cookie that Unadvise
                // needs later. If Advise throws, the helper is never added to the list, and the
                // finally block still releases the lock.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FormatFieldDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes at most one helper: the first whose FormatField delegate equals the handler. A
        /// handler that was never added changes nothing.
        /// </summary>
        public void remove_FormatField(_ICscScriptFormatterEvents_FormatFieldEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try {
                // A null list means nothing has been added since construction, the last remove or
                // Dispose, so the call returns without touching the connection point.
                if ((this.m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < helperCount); index = (index + 1)) {
                        _ICscScriptFormatterEvents_SinkHelper helper = ((_ICscScriptFormatterEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Helpers made by the other add methods have a null FormatField delegate,
                        // so only FormatField sinks can match here. Delegate Equals compares
                        // target and method, so a new delegate for the same method and object
                        // still matches.
                        if (((helper.m_FormatFieldDelegate != null)
                                    && helper.m_FormatFieldDelegate.Equals(handler))) {
                            // Removing by index inside the loop is safe only because every path
                            // after a match breaks out at once.
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // helperCount was read before RemoveAt, so a value above 1 means other
                            // helpers remain, for this event or for either of the others. For
                            // example, with one FormatField and one FormatDateField helper,
                            // removing the first sees count 2 and keeps the connection; removing
                            // the second then sees count 1 and tears down.
                            if ((helperCount > 1)) {
                                break;
                            }
                            // Releasing the connection point and nulling both fields returns the
                            // provider to its starting state, so a later add goes through Init
                            // again.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps as add_FormatField, but the new helper carries only the FormatDoubleField
        /// delegate.
        /// </summary>
        public void add_FormatDoubleField(_ICscScriptFormatterEvents_FormatDoubleFieldEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    Init();
                }
                _ICscScriptFormatterEvents_SinkHelper helper = new _ICscScriptFormatterEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FormatDoubleFieldDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches only on the FormatDoubleField delegate. The teardown rule still counts helpers
        /// for all three events.
        /// </summary>
        public void remove_FormatDoubleField(_ICscScriptFormatterEvents_FormatDoubleFieldEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < helperCount); index = (index + 1)) {
                        _ICscScriptFormatterEvents_SinkHelper helper = ((_ICscScriptFormatterEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_FormatDoubleFieldDelegate != null)
                                    && helper.m_FormatDoubleFieldDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps as add_FormatField, but the new helper carries only the FormatDateField
        /// delegate.
        /// </summary>
        public void add_FormatDateField(_ICscScriptFormatterEvents_FormatDateFieldEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    Init();
                }
                _ICscScriptFormatterEvents_SinkHelper helper = new _ICscScriptFormatterEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FormatDateFieldDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches only on the FormatDateField delegate. The connection closes only when the
        /// removed helper was the last of any kind.
        /// </summary>
        public void remove_FormatDateField(_ICscScriptFormatterEvents_FormatDateFieldEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < helperCount); index = (index + 1)) {
                        _ICscScriptFormatterEvents_SinkHelper helper = ((_ICscScriptFormatterEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_FormatDateFieldDelegate != null)
                                    && helper.m_FormatDateFieldDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer. No connection is made until the first add.
        /// </summary>
        public _ICscScriptFormatterEvents_EventProvider(object objectWithEvents)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(objectWithEvents));
        }

        /// <summary>
        /// Unadvises every remaining helper by its cookie, then releases the connection point. A
        /// second call finds m_ConnectionPoint null and skips this work.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                if (m_ConnectionPoint != null)
                {
                    foreach (_ICscScriptFormatterEvents_SinkHelper helper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            // Called even when nothing was connected, so the runtime skips finalization for this
            // provider.
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    ///Definition of DotNet Event Sink Helper class for COM interface ICscSingleFieldScriptValidationEvents
    ///</summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _ICscSingleFieldScriptValidationEvents_SinkHelper : _ICscSingleFieldScriptValidationEvents
    {
        /// <summary>
        ///Declare the event.
        ///</summary>
        public _ICscSingleFieldScriptValidationEvents_ValidateEventHandler m_ValidateDelegate;

        /// <summary>
        ///Keep track of the cookie for the connection point.
        ///</summary>
        public int m_dwCookie;

        /// <summary>
        /// The COM object calls this when it raises Validate. With no delegate set, the method
        /// returns and leaves the message and dialog flag as the caller passed them.
        /// </summary>
        public void Validate(Galtarix.Cascade.XDoc.ICscXDocValidationItem pValidationItem, ref string bsErrorMessage, ref bool pbDisplayErrorDialog)
        {
            if ((this.m_ValidateDelegate != null)) {
                // Both values are passed by reference, so whatever the handler writes to the error
                // message and the display flag goes back to the COM caller.
                m_ValidateDelegate(pValidationItem, ref bsErrorMessage, ref pbDisplayErrorDialog);
            }
            else {
                return;
            }
        }

        /// <summary>
        ///Constructor for class _ICscSingleFieldScriptValidationEvents_SinkHelper.
        ///</summary>
        internal _ICscSingleFieldScriptValidationEvents_SinkHelper()
        {
            // Both fields stay at these defaults until the provider fills in the cookie after
            // Advise and then sets the delegate.
            m_dwCookie = 0;
            m_ValidateDelegate = null;
        }
    }

    /// <summary>
    ///Wrapper class for sink helper _ICscSingleFieldScriptValidationEvents_SinkHelper.
    ///</summary>
    internal sealed partial class _ICscSingleFieldScriptValidationEvents_EventProvider : _ICscSingleFieldScriptValidationEvents_Event, IDisposable
    {
        /// <summary>
        /// The fields have the same roles as in the formatter provider, but they serve only the
        /// Validate event.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        private System.Collections.ArrayList m_aEventSinkHelpers;

        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        ///Function to initialize the IConnectionPoint and ArrayList.
        ///</summary>
        void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pcp = null;
            // This is the interface ID of the validation event interface, given as raw bytes and
            // passed to FindConnectionPoint in the same way.
            Guid g_IID_ICscSingleFieldScriptValidationEvents = new System.Guid(new byte[] {
                        160,
                        149,
                        70,
                        188,
                        91,
                        246,
                        117,
                        76,
                        171,
                        118,
                        71,
                        125,
                        194,
                        94,
                        108,
                        48});
            m_ConnectionPointContainer.FindConnectionPoint(ref g_IID_ICscSingleFieldScriptValidationEvents, out pcp);
            m_ConnectionPoint = pcp;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Every call adds its own sink and cookie, so duplicate registrations are kept and each
        /// one is invoked.
        /// </summary>
        public void add_Validate(_ICscSingleFieldScriptValidationEvents_ValidateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    Init();
                }
                _ICscSingleFieldScriptValidationEvents_SinkHelper helper = new _ICscSingleFieldScriptValidationEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ValidateDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Because this provider has only one event, helperCount above 1 means other Validate
        /// handlers remain, and the connection stays open. Removing the only handler releases the
        /// connection point.
        /// </summary>
        public void remove_Validate(_ICscSingleFieldScriptValidationEvents_ValidateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < helperCount); index = (index + 1)) {
                        _ICscSingleFieldScriptValidationEvents_SinkHelper helper = ((_ICscSingleFieldScriptValidationEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_ValidateDelegate != null)
                                    && helper.m_ValidateDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Stores the event source without contacting it. The connection point is looked up only on
        /// the first add_Validate call.
        /// </summary>
        public _ICscSingleFieldScriptValidationEvents_EventProvider(object objectWithEvents)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(objectWithEvents));
        }

        /// <summary>
        /// Performs the same teardown as the formatter provider. Once it has run, a later
        /// add_Validate starts a fresh connection through Init.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                if (m_ConnectionPoint != null)
                {
                    foreach (_ICscSingleFieldScriptValidationEvents_SinkHelper helper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            GC.SuppressFinalize(this);
        }
    }
}
