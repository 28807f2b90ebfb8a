/*
 * Exposes the panel's COM events as .NET add and remove methods by hooking sink objects into one
 * connection point of a COM object. The constructor only stores that object as a connection point
 * container. The first add of any event calls Init, which looks up the connection point and
 * creates the list of sink helpers. Each add advises a new helper and records it with its cookie;
 * each remove finds the helper holding an equal handler and unadvises it. When the last helper
 * goes, or Dispose runs, the connection point is released and both fields are cleared. Each add,
 * remove and Dispose holds this object's monitor while touching the shared fields.
 */
namespace Galtarix.Cascade.Project
{
	using System;
	using System.Collections;
	using System.Runtime.InteropServices;
	using System.Runtime.InteropServices.ComTypes;
	using System.Threading;


	/// <summary>
	/// This class helps an RCW for a connectable object use the 
	/// connection point container interface to implement strongly typed 
	/// connectable object events in terms of native COM APIs.
	/// </summary>
	sealed internal partial class _ICscFolderValidationPanelEvents_EventProvider : _ICscFolderValidationPanelEvents_Event, IDisposable
	{
		/// <summary>
		/// The COM object given to the constructor, viewed as its connection point container. Init
		/// asks it for the connection point each time a connection has to be set up again. Neither
		/// Dispose nor the remove methods release it, which is why a later add can reconnect.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Sink helpers currently advised, one per successful add, kept in the order they were
		/// added. It is null until the first add runs Init, and null again after Dispose or after
		/// the only remaining helper is removed, which is why each remove tests it first. Its count
		/// spans the helpers of every event, not just one.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Connection point found by Init; null means no connection is live. The add methods test
		/// this field to decide whether to call Init, and Dispose tests it to decide whether there
		/// is anything to unadvise.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;
	
		#region IDisposable Members - User Defined

			/// <summary>
			/// Unadvises the sinks and releases the connection point at once instead of waiting for the garbage
			/// collector.
			/// </summary>
			public void Dispose()	
			{
				// Takes the same monitor as Monitor.Enter(this) in the add and remove methods, so
				// teardown cannot interleave with a sink being advised or removed on another
				// thread.
				lock (this)
				{
					// A null connection point means nothing was ever added or everything is
					// already torn down, so a second Dispose does nothing inside the lock; the
					// list is null in the same cases.
					if (m_ConnectionPoint != null)
					{
						// Unadvises every remaining helper by the cookie it got from Advise,
						// covering all events at once. If one Unadvise call throws, the exception
						// leaves the method and the fields keep their current values.
						foreach (_ICscFolderValidationPanelEvents_SinkHelper helper in m_aEventSinkHelpers)
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// Drops the runtime callable wrapper's reference to the connection point
						// now rather than when the garbage collector gets to it; the container
						// held in m_ConnectionPointContainer is left as it is.
						System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						// Clearing both fields returns the provider to its state before the first
						// add, so a later add calls Init again and starts a fresh list.
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
				}
				// Runs even when nothing was connected; it only tells the runtime not to call a
				// finalizer for this object.
				System.GC.SuppressFinalize(this);	
			}    		    	

		#endregion
        /// <summary>
        /// Called from the add methods while they hold the monitor and only when m_ConnectionPoint
        /// is null. It depends on the container stored by the constructor and makes a call into the
        /// COM object.
        /// </summary>
        private void Init()
        {
            IConnectionPoint pNativeConnectionPoint = null;
            // Interface ID of the outgoing event interface whose connection point is requested;
            // under COM rules a sink passed to Advise on that connection point has to support this
            // interface.
            Guid riid = new Guid("{2C8EAEA4-B9B3-4DD3-BDE0-FF6CFB34BF79}");
            // If the object has no connection point for this ID, the failing HRESULT surfaces as
            // an exception, m_ConnectionPoint stays null, and the calling add leaves through its
            // finally without advising or listing anything.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pNativeConnectionPoint);
            this.m_ConnectionPoint = (IConnectionPoint)pNativeConnectionPoint;
            // A new empty list is created each time Init runs; the add methods call Init only when
            // m_ConnectionPoint is null, the state that Dispose and the last remove leave behind
            // with the list also null.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a handler for ScriptFieldSetAutoCompleteIgnoreCase by giving it a sink helper
        /// and a COM connection of its own, rather than adding it to a shared delegate. The
        /// matching remove method relies on that one-handler-per-helper layout to find and unadvise
        /// exactly this connection.
        /// </summary>
        public void add_ScriptFieldSetAutoCompleteIgnoreCase(_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteIgnoreCaseEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            // Held from the lazy Init through the list update, so two threads adding at once
            // cannot both see a null connection point and each build a new list.
            Monitor.Enter(this);
            try
            {
                // Null on the very first add and again after Dispose or after the last helper was
                // removed; in each of those states Init has to look up the connection point and
                // create the list before Advise can be called.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise hands the new helper to the COM object as a sink and returns a cookie
                // naming this connection. The helper is advised before the handler is stored, so
                // if Advise throws, nothing has been stored or listed and the finally still
                // releases the lock.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // Combining with the helper's field, which is null on a freshly created helper,
                // yields the handler itself, so this helper ends up holding exactly one delegate
                // for this event and none for the others.
                helper.m_ScriptFieldSetAutoCompleteIgnoreCaseDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteIgnoreCaseEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldSetAutoCompleteIgnoreCaseDelegate, (Delegate)handler);
                // Listed only after Advise succeeded, so every helper in the list carries a live
                // cookie that Dispose or a remove can pass to Unadvise.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Undoes one earlier add of an equal handler for ScriptFieldSetAutoCompleteIgnoreCase: it
        /// finds the first helper whose field for this event equals the handler, drops it from the
        /// list and unadvises its cookie.
        /// </summary>
        public void remove_ScriptFieldSetAutoCompleteIgnoreCase(_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteIgnoreCaseEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // Null before any add and after teardown; then there is no connection to undo and
                // the call returns without doing anything.
                if (this.m_aEventSinkHelpers != null)
                {
                    // Captured before the loop and never updated, which only holds because the
                    // loop breaks right after RemoveAt. It also counts helpers of every event, so
                    // other events' subscriptions keep the connection alive.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Helpers created by the other add methods leave this field null, so this
                        // test skips them and only helpers made for this event are compared.
                        if (helper.m_ScriptFieldSetAutoCompleteIgnoreCaseDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteIgnoreCaseEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteIgnoreCaseEventHandler)helper.m_ScriptFieldSetAutoCompleteIgnoreCaseDelegate;
                            // Delegate equality compares target and method, so a new delegate
                            // built from the same method on the same object matches the one passed
                            // to add.
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count is the size before RemoveAt: with three helpers listed,
                                // two remain after removal and the connection stays open; with
                                // exactly one, the list is now empty and the connection point is
                                // released below.
                                if (count > 1)
                                {
                                    break;
                                }
                                // Releasing the connection point and nulling both fields puts the
                                // provider back in the state it had before the first add, so the
                                // next add of any event runs Init again.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Each call advises a separate sink, so adding the same handler for
        /// ScriptFieldGetLabelText twice creates two helpers with two cookies, and two calls to the
        /// remove method are needed to take both connections down.
        /// </summary>
        public void add_ScriptFieldGetLabelText(_ICscFolderValidationPanelEvents_ScriptFieldGetLabelTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // The cookie from this Advise is the handle to the connection; it is kept on the
                // helper because Unadvise in the remove method and in Dispose needs exactly this
                // value.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldGetLabelTextDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldGetLabelTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldGetLabelTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Returns silently when no helper holds an equal ScriptFieldGetLabelText handler, so
        /// removing a handler that was never added, or removing it a second time, changes nothing.
        /// </summary>
        public void remove_ScriptFieldGetLabelText(_ICscFolderValidationPanelEvents_ScriptFieldGetLabelTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldGetLabelTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldGetLabelTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldGetLabelTextEventHandler)helper.m_ScriptFieldGetLabelTextDelegate;
                            if (d1.Equals(handler))
                            {
                                // The helper leaves the list before its Unadvise call; if Unadvise
                                // throws, the helper stays out of the list, the exception
                                // propagates and the finally below still releases the monitor.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Works like the other add methods but stores the handler in the helper's
        /// ScriptFieldSetLabelText field; that field name has to stay in step with the one tested
        /// in remove_ScriptFieldSetLabelText, or removal will never find the helper.
        /// </summary>
        public void add_ScriptFieldSetLabelText(_ICscFolderValidationPanelEvents_ScriptFieldSetLabelTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                // Example: after one add for another event and a later Dispose, this field is null
                // again, so this call runs Init, which asks the stored container for the
                // connection point afresh and starts an empty list.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldSetLabelTextDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldSetLabelTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldSetLabelTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_ScriptFieldSetLabelText(_ICscFolderValidationPanelEvents_ScriptFieldSetLabelTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // Example: with helpers A (another event), B (this event, equal handler) and C
                    // (this event, equal handler) listed, count is 3; the loop stops at B, removes
                    // it and breaks, leaving A and C connected.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldSetLabelTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldSetLabelTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldSetLabelTextEventHandler)helper.m_ScriptFieldSetLabelTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // This branch keeps the connection point for as long as any helper
                                // remains, whatever event that helper was added for.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldLabelSetForeColor handler; the helper is created inside the
        /// locked region so that its Advise, the cookie assignment and the list insertion happen as
        /// one step relative to other adds, removes and Dispose.
        /// </summary>
        public void add_ScriptFieldLabelSetForeColor(_ICscFolderValidationPanelEvents_ScriptFieldLabelSetForeColorEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                // Tested after taking the monitor because Dispose and the remove methods null this
                // field under the same monitor; a test outside the lock could see a value that is
                // cleared before Advise runs.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldLabelSetForeColorDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldLabelSetForeColorEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldLabelSetForeColorDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one ScriptFieldLabelSetForeColor handler, holding the monitor so that the
        /// list cannot shrink or be nulled by Dispose while the loop is indexing into it.
        /// </summary>
        public void remove_ScriptFieldLabelSetForeColor(_ICscFolderValidationPanelEvents_ScriptFieldLabelSetForeColorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldLabelSetForeColorDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldLabelSetForeColorEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldLabelSetForeColorEventHandler)helper.m_ScriptFieldLabelSetForeColorDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // Nulling the list as well as the connection point keeps both
                                // fields in the empty state that the add methods and the null test
                                // at the top of each remove expect.
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If handler is null, Delegate.Combine of two nulls gives null, so the helper is still
        /// advised and listed but its ScriptFieldLabelResetForeColor field stays null; no remove
        /// call can match it, and Dispose is what unadvises its cookie.
        /// </summary>
        public void add_ScriptFieldLabelResetForeColor(_ICscFolderValidationPanelEvents_ScriptFieldLabelResetForeColorEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // m_ConnectionPoint is set here because the test above either found it set or Init
                // just assigned it; had Init thrown, execution would not reach this line.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldLabelResetForeColorDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldLabelResetForeColorEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldLabelResetForeColorDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only the first matching helper is removed per call; with two equal
        /// ScriptFieldLabelResetForeColor handlers at indexes 0 and 4, this call removes index 0
        /// and leaves index 4 advised.
        /// </summary>
        public void remove_ScriptFieldLabelResetForeColor(_ICscFolderValidationPanelEvents_ScriptFieldLabelResetForeColorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldLabelResetForeColorDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldLabelResetForeColorEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldLabelResetForeColorEventHandler)helper.m_ScriptFieldLabelResetForeColorDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise tells the COM object to end the connection named by
                                // this cookie; the helper object itself is simply dropped from the
                                // list before this.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Whichever add method runs first after construction is the one that calls Init, so
        /// subscribing to ScriptFieldLabelGetVisible needs no separate setup step after the
        /// constructor.
        /// </summary>
        public void add_ScriptFieldLabelGetVisible(_ICscFolderValidationPanelEvents_ScriptFieldLabelGetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The cast back to the specific handler type is needed because Delegate.Combine
                // returns the base Delegate type; with a null first argument the result is the
                // same delegate object that was passed in.
                helper.m_ScriptFieldLabelGetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldLabelGetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldLabelGetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removal is keyed on delegate equality, not on the cookie, so callers never need to keep
        /// the cookie; the helper found here supplies it to Unadvise.
        /// </summary>
        public void remove_ScriptFieldLabelGetVisible(_ICscFolderValidationPanelEvents_ScriptFieldLabelGetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    // The loop index can be used for RemoveAt because at most one element is
                    // removed and the loop exits immediately afterwards, so no shifted index is
                    // read again.
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldLabelGetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldLabelGetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldLabelGetVisibleEventHandler)helper.m_ScriptFieldLabelGetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldLabelSetVisible handler; the lock is released in the finally, so
        /// an exception from Init, Advise or the list insertion does not leave the monitor held.
        /// </summary>
        public void add_ScriptFieldLabelSetVisible(_ICscFolderValidationPanelEvents_ScriptFieldLabelSetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldLabelSetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldLabelSetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldLabelSetVisibleDelegate, (Delegate)handler);
                // Example: with two helpers already listed for other events, this adds a third at
                // index 2; a later remove for this event scans indexes 0 to 2 and finds it at 2.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Leaves the connection point untouched when any other helper remains; it is released only
        /// when this call removes the last helper of all events.
        /// </summary>
        public void remove_ScriptFieldLabelSetVisible(_ICscFolderValidationPanelEvents_ScriptFieldLabelSetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldLabelSetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldLabelSetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldLabelSetVisibleEventHandler)helper.m_ScriptFieldLabelSetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Reached only when count was 1, meaning the removed helper was
                                // the only one listed; ReleaseComObject drops the wrapper's
                                // reference to the connection point now rather than leaving it to
                                // the garbage collector.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a ScriptFieldLabelGetEnabled handler; the same handler object may also be added to
        /// other events, and each of those subscriptions gets its own helper and cookie,
        /// independent of this one.
        /// </summary>
        public void add_ScriptFieldLabelGetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldLabelGetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // The initial 0 is overwritten by Advise, which fills the out parameter with the
                // cookie the COM object chooses.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldLabelGetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldLabelGetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldLabelGetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Scans helpers in insertion order, so when several equal ScriptFieldLabelGetEnabled
        /// handlers were added, the oldest subscription is the one removed.
        /// </summary>
        public void remove_ScriptFieldLabelGetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldLabelGetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // A helper made by add_ScriptFieldLabelGetEnabled has this field set
                        // unless a null handler was added, because that add method stores the
                        // handler right after Advise succeeds.
                        if (helper.m_ScriptFieldLabelGetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldLabelGetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldLabelGetEnabledEventHandler)helper.m_ScriptFieldLabelGetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldLabelSetEnabled handler; the provider does not stay connected
        /// between calls by itself, since a remove on any event can release the connection point,
        /// after which this method reconnects through Init.
        /// </summary>
        public void add_ScriptFieldLabelSetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldLabelSetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldLabelSetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldLabelSetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldLabelSetEnabledDelegate, (Delegate)handler);
                // Listing the helper is what lets Dispose walk its cookie and lets the remove
                // method find it by handler later.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFieldLabelSetEnabled handler; passing null finds nothing, because
        /// helpers with a null field are skipped and a non-null delegate never equals null.
        /// </summary>
        public void remove_ScriptFieldLabelSetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldLabelSetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldLabelSetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldLabelSetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldLabelSetEnabledEventHandler)helper.m_ScriptFieldLabelSetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    // Breaking here keeps the remaining helpers and their
                                    // connection exactly as they were; only the matched helper is
                                    // gone.
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldLabelGetText handler by advising a new sink; the number of live
        /// connections on the COM object grows by one for every add, across all events.
        /// </summary>
        public void add_ScriptFieldLabelGetText(_ICscFolderValidationPanelEvents_ScriptFieldLabelGetTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // A fresh helper per add keeps the one-delegate-per-helper layout the remove
                // methods depend on; reusing a helper would put several handlers behind one
                // cookie.
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldLabelGetTextDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldLabelGetTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldLabelGetTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Example: the list holds only the helper from a single ScriptFieldLabelGetText add; count
        /// is 1, the helper is removed and unadvised, the test count &gt; 1 fails, and the
        /// connection point is released with both fields set to null.
        /// </summary>
        public void remove_ScriptFieldLabelGetText(_ICscFolderValidationPanelEvents_ScriptFieldLabelGetTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldLabelGetTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldLabelGetTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldLabelGetTextEventHandler)helper.m_ScriptFieldLabelGetTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a ScriptPanelGetFolderClassName handler under the same monitor used by every other
        /// add, remove and Dispose, so subscriptions to different events are also serialized
        /// against each other.
        /// </summary>
        public void add_ScriptPanelGetFolderClassName(_ICscFolderValidationPanelEvents_ScriptPanelGetFolderClassNameEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // The sink is advised on the single connection point shared by all events; which
                // event the helper's handler belongs to is decided by the field set two lines
                // below, not by the connection.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptPanelGetFolderClassNameDelegate = (_ICscFolderValidationPanelEvents_ScriptPanelGetFolderClassNameEventHandler)Delegate.Combine((Delegate)helper.m_ScriptPanelGetFolderClassNameDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptPanelGetFolderClassName handler; when the list is non-null but has
        /// no match, the loop runs to count and falls through without side effects.
        /// </summary>
        public void remove_ScriptPanelGetFolderClassName(_ICscFolderValidationPanelEvents_ScriptPanelGetFolderClassNameEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptPanelGetFolderClassNameDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptPanelGetFolderClassNameEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptPanelGetFolderClassNameEventHandler)helper.m_ScriptPanelGetFolderClassNameDelegate;
                            if (d1.Equals(handler))
                            {
                                // RemoveAt shifts later helpers down by one, which does not matter
                                // only because the break follows; continuing the loop with the old
                                // count would read past the end.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldGetVisible handler; this method fills the helper's
        /// ScriptFieldGetVisible field, which remove_ScriptFieldGetVisible later tests and
        /// compares.
        /// </summary>
        public void add_ScriptFieldGetVisible(_ICscFolderValidationPanelEvents_ScriptFieldGetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                // After remove_ScriptFieldGetVisible released the last helper, this test is true
                // again; the earlier connection point was released, so Init obtains a new one from
                // the container.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldGetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldGetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldGetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFieldGetVisible handler; the lock is taken before the list null
        /// test because Dispose and other removes can set the list to null.
        /// </summary>
        public void remove_ScriptFieldGetVisible(_ICscFolderValidationPanelEvents_ScriptFieldGetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldGetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldGetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldGetVisibleEventHandler)helper.m_ScriptFieldGetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // The cookie passed here is the one stored by
                                // add_ScriptFieldGetVisible on this helper; a different cookie
                                // would end some other subscription.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldSetVisible handler. Example: two calls with handlers h1 and h2
        /// leave two helpers, each holding one of them; removing h1 unadvises only h1's cookie, and
        /// h2's helper stays advised under its own cookie.
        /// </summary>
        public void add_ScriptFieldSetVisible(_ICscFolderValidationPanelEvents_ScriptFieldSetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The handler goes into the ScriptFieldSetVisible field only; the helper's fields
                // for the other events stay null, which is what lets each remove method ignore
                // helpers it did not create.
                helper.m_ScriptFieldSetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldSetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldSetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one ScriptFieldSetVisible handler; a handler the caller combined from
        /// several delegates matches only an equal combined delegate, since equality is checked on
        /// the whole invocation list.
        /// </summary>
        public void remove_ScriptFieldSetVisible(_ICscFolderValidationPanelEvents_ScriptFieldSetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldSetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldSetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldSetVisibleEventHandler)helper.m_ScriptFieldSetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: the list holds helpers for ScriptFieldSetVisible and
                                // ScriptFieldGetVisible, count 2; after removing this one, the
                                // other still needs the connection, so the method returns here.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldGetEnabled handler. When Init has to run here, the container's
        /// FindConnectionPoint is called inside the lock, so a slow lookup delays every other add,
        /// remove or Dispose on this provider.
        /// </summary>
        public void add_ScriptFieldGetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldGetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                // Storing the cookie on the helper ties the connection to the handler; the helper
                // is where the remove method and Dispose read it back.
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldGetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldGetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldGetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFieldGetEnabled handler. Example: on a provider with no adds yet
        /// the list is null, so the call returns at once without calling Init or touching the COM
        /// object.
        /// </summary>
        public void remove_ScriptFieldGetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldGetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Testing for null before the cast and the Equals call is what keeps
                        // helpers of other events from being dereferenced here.
                        if (helper.m_ScriptFieldGetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldGetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldGetEnabledEventHandler)helper.m_ScriptFieldGetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldSetEnabled handler; the add does not check whether an equal
        /// handler is already present, so duplicates are allowed and each is connected separately.
        /// </summary>
        public void add_ScriptFieldSetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldSetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // If the COM object refuses the sink, the failing HRESULT comes back as an
                // exception from Advise, and this subscription is not recorded.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldSetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldSetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldSetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFieldSetEnabled handler; the count used for the release decision
        /// includes helpers of all events, so removing the last handler of this event does not by
        /// itself close the connection.
        /// </summary>
        public void remove_ScriptFieldSetEnabled(_ICscFolderValidationPanelEvents_ScriptFieldSetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldSetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldSetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldSetEnabledEventHandler)helper.m_ScriptFieldSetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // The count was 1, so the list is empty after RemoveAt; a Dispose
                                // called later finds m_ConnectionPoint null and skips its loop.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelSetForeColor handler. The lock is this object's own monitor, so
        /// outside code that locks on the provider instance also blocks these calls.
        /// </summary>
        public void add_ScriptLabelSetForeColor(_ICscFolderValidationPanelEvents_ScriptLabelSetForeColorEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Example: a first add for ScriptLabelSetForeColor on a new provider runs Init,
                // creates this helper, advises it and puts it at index 0 of the new list.
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptLabelSetForeColorDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelSetForeColorEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelSetForeColorDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelSetForeColor handler; subscriptions made with a delegate
        /// pointing to another method or another target stay connected, since only equal delegates
        /// match.
        /// </summary>
        public void remove_ScriptLabelSetForeColor(_ICscFolderValidationPanelEvents_ScriptLabelSetForeColorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelSetForeColorDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelSetForeColorEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelSetForeColorEventHandler)helper.m_ScriptLabelSetForeColorDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // This release concerns the connection point wrapper;
                                // m_ConnectionPointContainer stays set, which is what lets a later
                                // add find the connection point again.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelResetForeColor handler; the helper's cookie is set before the
        /// helper is listed, so any listed helper is ready for Unadvise as soon as another thread
        /// gets the monitor.
        /// </summary>
        public void add_ScriptLabelResetForeColor(_ICscFolderValidationPanelEvents_ScriptLabelResetForeColorEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptLabelResetForeColorDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelResetForeColorEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelResetForeColorDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelResetForeColor handler; the list null test also covers a
        /// provider that was disposed, because Dispose leaves the list null.
        /// </summary>
        public void remove_ScriptLabelResetForeColor(_ICscFolderValidationPanelEvents_ScriptLabelResetForeColorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelResetForeColorDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelResetForeColorEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelResetForeColorEventHandler)helper.m_ScriptLabelResetForeColorDelegate;
                            if (d1.Equals(handler))
                            {
                                // The index i points at the matched helper; since the search is
                                // linear, the cost of a removal grows with the number of
                                // subscriptions across all events.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelGetVisible handler; a subscription added after Dispose
        /// reconnects the provider, because Dispose leaves the container in place and the
        /// connection point null.
        /// </summary>
        public void add_ScriptLabelGetVisible(_ICscFolderValidationPanelEvents_ScriptLabelGetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // The helper is passed as the sink object; under COM rules the source keeps a
                // reference to the sink until Unadvise is called with the cookie returned here.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptLabelGetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelGetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelGetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelGetVisible handler, matching on the helper's
        /// ScriptLabelGetVisible field alone and ignoring every other field of each helper.
        /// </summary>
        public void remove_ScriptLabelGetVisible(_ICscFolderValidationPanelEvents_ScriptLabelGetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelGetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelGetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelGetVisibleEventHandler)helper.m_ScriptLabelGetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    // Example: count is 4 for helpers of four different events;
                                    // removing this one leaves three, and the break returns with
                                    // the connection open.
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelSetVisible handler; the add path never reads or changes existing
        /// helpers, so earlier subscriptions of any event are unaffected.
        /// </summary>
        public void add_ScriptLabelSetVisible(_ICscFolderValidationPanelEvents_ScriptLabelSetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptLabelSetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelSetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelSetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelSetVisible handler; the monitor is released in the finally, so
        /// an exception from Unadvise or ReleaseComObject still lets later calls proceed.
        /// </summary>
        public void remove_ScriptLabelSetVisible(_ICscFolderValidationPanelEvents_ScriptLabelSetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelSetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelSetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelSetVisibleEventHandler)helper.m_ScriptLabelSetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // At this point no helper of any event remains listed, so nothing
                                // is left that needs this connection point.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelGetEnabled handler; Init runs here only if this is the first
        /// subscription since construction, since Dispose, or since the last removal.
        /// </summary>
        public void add_ScriptLabelGetEnabled(_ICscFolderValidationPanelEvents_ScriptLabelGetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise may be called many times on the one connection point; each call yields
                // its own cookie for its own sink.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptLabelGetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelGetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelGetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelGetEnabled handler. If Dispose already ran, the list is null
        /// and this returns without error even though the handler was added earlier.
        /// </summary>
        public void remove_ScriptLabelGetEnabled(_ICscFolderValidationPanelEvents_ScriptLabelGetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelGetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelGetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelGetEnabledEventHandler)helper.m_ScriptLabelGetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelSetEnabled handler; the new helper becomes the last element of
        /// the list, after every helper added earlier for any event.
        /// </summary>
        public void add_ScriptLabelSetEnabled(_ICscFolderValidationPanelEvents_ScriptLabelSetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // Only this event's field is combined, so the helper belongs to
                // ScriptLabelSetEnabled alone; the matching remove tests exactly this field.
                helper.m_ScriptLabelSetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelSetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelSetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelSetEnabled handler; helpers for this event are taken down one
        /// at a time through this method, or all together through Dispose.
        /// </summary>
        public void remove_ScriptLabelSetEnabled(_ICscFolderValidationPanelEvents_ScriptLabelSetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelSetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelSetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelSetEnabledEventHandler)helper.m_ScriptLabelSetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // After this line both fields are null and the list cannot be
                                // read; the null test at the top of every remove guards against
                                // that.
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelGetText handler; on a new provider this is one Init, one
        /// FindConnectionPoint, one Advise and one list insertion, all under the monitor.
        /// </summary>
        public void add_ScriptLabelGetText(_ICscFolderValidationPanelEvents_ScriptLabelGetTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptLabelGetTextDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelGetTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelGetTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelGetText handler. Example: helpers X (ScriptLabelGetText,
        /// handler h) and Y (ScriptLabelSetText, same handler h); this call removes X only, since
        /// Y's ScriptLabelGetText field is null.
        /// </summary>
        public void remove_ScriptLabelGetText(_ICscFolderValidationPanelEvents_ScriptLabelGetTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelGetTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelGetTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelGetTextEventHandler)helper.m_ScriptLabelGetTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise comes after RemoveAt but inside the lock, so no other
                                // add or remove can see the helper gone from the list while its
                                // connection is still open.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptLabelSetText handler; the cookie lives on the helper and the helper
        /// lives in the list, so the list entry is what lets remove and Dispose reach this
        /// connection later.
        /// </summary>
        public void add_ScriptLabelSetText(_ICscFolderValidationPanelEvents_ScriptLabelSetTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // Example: handler h is passed here; the helper's field was null, Combine(null, h)
                // returns h, and the field now holds h alone.
                helper.m_ScriptLabelSetTextDelegate = (_ICscFolderValidationPanelEvents_ScriptLabelSetTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptLabelSetTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptLabelSetText handler; one call removes at most one helper, however
        /// many equal handlers were added.
        /// </summary>
        public void remove_ScriptLabelSetText(_ICscFolderValidationPanelEvents_ScriptLabelSetTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptLabelSetTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptLabelSetTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptLabelSetTextEventHandler)helper.m_ScriptLabelSetTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptButtonGetVisible handler; the handler's parameter type fixes which
        /// helper field is filled, so the type system keeps handlers of different events apart.
        /// </summary>
        public void add_ScriptButtonGetVisible(_ICscFolderValidationPanelEvents_ScriptButtonGetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise connects the helper to the object Init obtained, the same connection
                // point shared by every helper in the list.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptButtonGetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptButtonGetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptButtonGetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptButtonGetVisible handler; the lookup compares handlers, so a caller
        /// gets a match only by passing the delegate it passed to add_ScriptButtonGetVisible, or
        /// one equal to it.
        /// </summary>
        public void remove_ScriptButtonGetVisible(_ICscFolderValidationPanelEvents_ScriptButtonGetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptButtonGetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptButtonGetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptButtonGetVisibleEventHandler)helper.m_ScriptButtonGetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptButtonSetVisible handler; nothing is kept between adds except the
        /// connection point and the list, so each add costs one Advise call into the COM object.
        /// </summary>
        public void add_ScriptButtonSetVisible(_ICscFolderValidationPanelEvents_ScriptButtonSetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptButtonSetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptButtonSetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptButtonSetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptButtonSetVisible handler. Example: count is 1 but the only helper
        /// belongs to another event; the field test fails, the loop ends and the connection stays
        /// open.
        /// </summary>
        public void remove_ScriptButtonSetVisible(_ICscFolderValidationPanelEvents_ScriptButtonSetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptButtonSetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptButtonSetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptButtonSetVisibleEventHandler)helper.m_ScriptButtonSetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Releasing here, rather than waiting for Dispose, frees the
                                // connection point as soon as no subscription needs it.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptButtonGetEnabled handler, in the same five steps as the other add
        /// methods: lock, ensure the connection, create and advise a helper, store the cookie and
        /// handler, list the helper.
        /// </summary>
        public void add_ScriptButtonGetEnabled(_ICscFolderValidationPanelEvents_ScriptButtonGetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptButtonGetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptButtonGetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptButtonGetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptButtonGetEnabled handler; the steps run in a fixed order: find,
        /// RemoveAt, Unadvise, then release only if the list was emptied.
        /// </summary>
        public void remove_ScriptButtonGetEnabled(_ICscFolderValidationPanelEvents_ScriptButtonGetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Skipping null fields here also skips helpers that
                        // add_ScriptButtonGetEnabled created for a null handler.
                        if (helper.m_ScriptButtonGetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptButtonGetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptButtonGetEnabledEventHandler)helper.m_ScriptButtonGetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptButtonSetEnabled handler. If this add runs while another thread is
        /// inside a remove that releases the last helper, the monitor makes it wait, then see the
        /// null connection point and reconnect.
        /// </summary>
        public void add_ScriptButtonSetEnabled(_ICscFolderValidationPanelEvents_ScriptButtonSetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptButtonSetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptButtonSetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptButtonSetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptButtonSetEnabled handler; the removal is final for that helper, and
        /// adding the handler again creates a new helper with a new cookie.
        /// </summary>
        public void remove_ScriptButtonSetEnabled(_ICscFolderValidationPanelEvents_ScriptButtonSetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptButtonSetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptButtonSetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptButtonSetEnabledEventHandler)helper.m_ScriptButtonSetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptButtonSetText handler; the handler is stored as given, without any
        /// check on its value.
        /// </summary>
        public void add_ScriptButtonSetText(_ICscFolderValidationPanelEvents_ScriptButtonSetTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptButtonSetTextDelegate = (_ICscFolderValidationPanelEvents_ScriptButtonSetTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptButtonSetTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptButtonSetText handler; the scan is linear over all listed helpers,
        /// and the first equal ScriptButtonSetText handler ends it.
        /// </summary>
        public void remove_ScriptButtonSetText(_ICscFolderValidationPanelEvents_ScriptButtonSetTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptButtonSetTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptButtonSetTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptButtonSetTextEventHandler)helper.m_ScriptButtonSetTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise uses the cookie saved on this helper by
                                // add_ScriptButtonSetText; after this call that cookie no longer
                                // names a connection.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptButtonGetText handler; duplicates are kept, so a handler added three
        /// times has three connections and needs three removes.
        /// </summary>
        public void add_ScriptButtonGetText(_ICscFolderValidationPanelEvents_ScriptButtonGetTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptButtonGetTextDelegate = (_ICscFolderValidationPanelEvents_ScriptButtonGetTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptButtonGetTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptButtonGetText handler. Example: equal handlers at indexes 1 and 3
        /// of a list of 4; the first call removes index 1 with count 4, so the connection stays,
        /// and a second call finds the other one, now at index 2.
        /// </summary>
        public void remove_ScriptButtonGetText(_ICscFolderValidationPanelEvents_ScriptButtonGetTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptButtonGetTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptButtonGetTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptButtonGetTextEventHandler)helper.m_ScriptButtonGetTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupExpand handler; the field written below is the only difference
        /// from the other add methods, so the helper's other event fields stay null.
        /// </summary>
        public void add_ScriptGroupExpand(_ICscFolderValidationPanelEvents_ScriptGroupExpandEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                // The helper is advised on the connection point found by Init and on no other;
                // each helper has exactly one cookie.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupExpandDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupExpandEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupExpandDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupExpand handler under the shared monitor, so Dispose cannot run
        /// between finding the helper and unadvising it.
        /// </summary>
        public void remove_ScriptGroupExpand(_ICscFolderValidationPanelEvents_ScriptGroupExpandEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupExpandDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupExpandEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupExpandEventHandler)helper.m_ScriptGroupExpandDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    // With more than one helper before removal, at least one
                                    // helper of some event is still listed, so the connection
                                    // point must stay.
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupCollapse handler; the order of subscription across events
        /// decides the order in which Dispose unadvises them, since Dispose walks the list from the
        /// start.
        /// </summary>
        public void add_ScriptGroupCollapse(_ICscFolderValidationPanelEvents_ScriptGroupCollapseEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupCollapseDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupCollapseEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupCollapseDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupCollapse handler; when nothing matches, neither the list nor
        /// the connection point changes, even if the list holds only helpers of other events.
        /// </summary>
        public void remove_ScriptGroupCollapse(_ICscFolderValidationPanelEvents_ScriptGroupCollapseEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupCollapseDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupCollapseEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupCollapseEventHandler)helper.m_ScriptGroupCollapseDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Example: a single ScriptGroupCollapse subscription removed here
                                // sets both fields to null; a following add_ScriptGroupExpand then
                                // runs Init and gets a new connection point.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupGetVisible handler; each add holds the monitor across a call
        /// into the COM object, so the time spent in the lock depends on how fast that object
        /// answers Advise.
        /// </summary>
        public void add_ScriptGroupGetVisible(_ICscFolderValidationPanelEvents_ScriptGroupGetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupGetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupGetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupGetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupGetVisible handler; it touches the COM object only when a
        /// match is found, so a miss costs a list scan and nothing else.
        /// </summary>
        public void remove_ScriptGroupGetVisible(_ICscFolderValidationPanelEvents_ScriptGroupGetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupGetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupGetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupGetVisibleEventHandler)helper.m_ScriptGroupGetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupSetVisible handler; an exception from Init or Advise means the
        /// subscription did not happen and no remove is needed for it.
        /// </summary>
        public void add_ScriptGroupSetVisible(_ICscFolderValidationPanelEvents_ScriptGroupSetVisibleEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupSetVisibleDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupSetVisibleEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupSetVisibleDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupSetVisible handler; the count of helpers captured inside is
        /// the figure the release test compares against 1.
        /// </summary>
        public void remove_ScriptGroupSetVisible(_ICscFolderValidationPanelEvents_ScriptGroupSetVisibleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupSetVisibleDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupSetVisibleEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupSetVisibleEventHandler)helper.m_ScriptGroupSetVisibleDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupGetEnabled handler; the list grows by exactly one element for
        /// each call that returns normally.
        /// </summary>
        public void add_ScriptGroupGetEnabled(_ICscFolderValidationPanelEvents_ScriptGroupGetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupGetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupGetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupGetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupGetEnabled handler; after a normal return the list has lost
        /// one element, is unchanged, or has been nulled with the connection released.
        /// </summary>
        public void remove_ScriptGroupGetEnabled(_ICscFolderValidationPanelEvents_ScriptGroupGetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupGetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupGetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupGetEnabledEventHandler)helper.m_ScriptGroupGetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupSetEnabled handler. Example: on a provider with no
        /// subscriptions, this call makes m_ConnectionPoint non-null and the list length 1.
        /// </summary>
        public void add_ScriptGroupSetEnabled(_ICscFolderValidationPanelEvents_ScriptGroupSetEnabledEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupSetEnabledDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupSetEnabledEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupSetEnabledDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupSetEnabled handler; the null test and the cast read the
        /// helper's ScriptGroupSetEnabled field twice, both under the lock, so no add or remove on
        /// this provider can change it in between.
        /// </summary>
        public void remove_ScriptGroupSetEnabled(_ICscFolderValidationPanelEvents_ScriptGroupSetEnabledEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupSetEnabledDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupSetEnabledEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupSetEnabledEventHandler)helper.m_ScriptGroupSetEnabledDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupSetText handler; the sink helper type is shared by all events,
        /// and which event a given instance serves is decided by which field gets set here.
        /// </summary>
        public void add_ScriptGroupSetText(_ICscFolderValidationPanelEvents_ScriptGroupSetTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupSetTextDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupSetTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupSetTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupSetText handler; it never calls Init, so removing from a
        /// provider that has no connection never looks up a connection point.
        /// </summary>
        public void remove_ScriptGroupSetText(_ICscFolderValidationPanelEvents_ScriptGroupSetTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupSetTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupSetTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupSetTextEventHandler)helper.m_ScriptGroupSetTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupGetText handler; this single subscription is taken down through
        /// remove_ScriptGroupGetText, while Dispose takes all subscriptions down at once.
        /// </summary>
        public void add_ScriptGroupGetText(_ICscFolderValidationPanelEvents_ScriptGroupGetTextEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupGetTextDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupGetTextEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupGetTextDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupGetText handler; a normal return does not tell the caller
        /// whether anything was removed.
        /// </summary>
        public void remove_ScriptGroupGetText(_ICscFolderValidationPanelEvents_ScriptGroupGetTextEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupGetTextDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupGetTextEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupGetTextEventHandler)helper.m_ScriptGroupGetTextDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptGroupGetExpanded handler; the cookie is an int, matching the out
        /// parameter of IConnectionPoint.Advise and the parameter of Unadvise.
        /// </summary>
        public void add_ScriptGroupGetExpanded(_ICscFolderValidationPanelEvents_ScriptGroupGetExpandedEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptGroupGetExpandedDelegate = (_ICscFolderValidationPanelEvents_ScriptGroupGetExpandedEventHandler)Delegate.Combine((Delegate)helper.m_ScriptGroupGetExpandedDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptGroupGetExpanded handler. Example: list of two equal GetExpanded
        /// handlers; the first call removes index 0 with count 2 and keeps the connection, the
        /// second removes the new index 0 with count 1 and releases it.
        /// </summary>
        public void remove_ScriptGroupGetExpanded(_ICscFolderValidationPanelEvents_ScriptGroupGetExpandedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptGroupGetExpandedDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptGroupGetExpandedEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptGroupGetExpandedEventHandler)helper.m_ScriptGroupGetExpandedDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFormGetClassName handler; the connection point used here is the same
        /// one every other event uses, found under the single interface ID in Init.
        /// </summary>
        public void add_ScriptFormGetClassName(_ICscFolderValidationPanelEvents_ScriptFormGetClassNameEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFormGetClassNameDelegate = (_ICscFolderValidationPanelEvents_ScriptFormGetClassNameEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFormGetClassNameDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFormGetClassName handler; helpers of all other events fail the null
        /// test and are skipped without being compared.
        /// </summary>
        public void remove_ScriptFormGetClassName(_ICscFolderValidationPanelEvents_ScriptFormGetClassNameEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFormGetClassNameDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFormGetClassNameEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFormGetClassNameEventHandler)helper.m_ScriptFormGetClassNameDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldGetAutoComplete handler; once listed, the helper stays connected
        /// until a matching remove or Dispose.
        /// </summary>
        public void add_ScriptFieldGetAutoComplete(_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldGetAutoCompleteDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldGetAutoCompleteDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFieldGetAutoComplete handler; a handler added for
        /// ScriptFieldSetAutoComplete is not matched here even if it is the same delegate, because
        /// it sits in a different helper field.
        /// </summary>
        public void remove_ScriptFieldGetAutoComplete(_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldGetAutoCompleteDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteEventHandler)helper.m_ScriptFieldGetAutoCompleteDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldSetAutoComplete handler; like every add, it creates the list on
        /// first use, so a null list is not an error on this path.
        /// </summary>
        public void add_ScriptFieldSetAutoComplete(_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldSetAutoCompleteDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldSetAutoCompleteDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFieldSetAutoComplete handler; the release branch is taken at most
        /// once per connection, because it nulls the fields that later calls test.
        /// </summary>
        public void remove_ScriptFieldSetAutoComplete(_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldSetAutoCompleteDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldSetAutoCompleteEventHandler)helper.m_ScriptFieldSetAutoCompleteDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a ScriptFieldGetAutoCompleteIgnoreCase handler, the counterpart of the set
        /// variant handled by the first add method in this class; the two store their handlers in
        /// separate helper fields.
        /// </summary>
        public void add_ScriptFieldGetAutoCompleteIgnoreCase(_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteIgnoreCaseEventHandler handler)
        {
            _ICscFolderValidationPanelEvents_SinkHelper helper;
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new _ICscFolderValidationPanelEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ScriptFieldGetAutoCompleteIgnoreCaseDelegate = (_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteIgnoreCaseEventHandler)Delegate.Combine((Delegate)helper.m_ScriptFieldGetAutoCompleteIgnoreCaseDelegate, (Delegate)handler);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a ScriptFieldGetAutoCompleteIgnoreCase handler; Unadvise is reached through
        /// these remove methods for single subscriptions and through Dispose for all of them at
        /// once.
        /// </summary>
        public void remove_ScriptFieldGetAutoCompleteIgnoreCase(_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteIgnoreCaseEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _ICscFolderValidationPanelEvents_SinkHelper helper = (_ICscFolderValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (helper.m_ScriptFieldGetAutoCompleteIgnoreCaseDelegate != null)
                        {
                            _ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteIgnoreCaseEventHandler d1 = (_ICscFolderValidationPanelEvents_ScriptFieldGetAutoCompleteIgnoreCaseEventHandler)helper.m_ScriptFieldGetAutoCompleteIgnoreCaseDelegate;
                            if (d1.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                // Paired with the Monitor.Enter at the top; the finally runs on every exit path,
                // including the breaks inside the loop and any exception from the COM calls.
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Stores the object only; no COM call happens until the first add, so building a provider
        /// for an object without this connection point does not fail here. The cast throws
        /// InvalidCastException if baseObject does not support IConnectionPointContainer.
        /// </summary>
        public _ICscFolderValidationPanelEvents_EventProvider(Object baseObject)
		{
			this.m_ConnectionPointContainer = (IConnectionPointContainer)baseObject;
		}

	}
}
