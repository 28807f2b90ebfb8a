/*
 * Bridges COM connection-point events from an error-matrix control to .NET delegates and declares
 * the control's COM class. The event provider holds the control as a connection-point container
 * through a weak reference. The first add_ call looks up the connection point, and each add_ call
 * creates a sink helper, advises it, stores the returned cookie and keeps the helper in a list.
 * When the control fires an event, the matching helper method forwards the arguments to the single
 * delegate it holds. Each remove_ call unadvises the first helper with an equal delegate and, once
 * the list empties, releases the connection point so the next add_ starts over with the lookup.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Stat
{
	/// <summary>
	/// _ICscErrorMatrixEvents_SinkHelper.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _ICscErrorMatrixEvents_SinkHelper : Galtarix.Cascade.Stat._ICscErrorMatrixEvents
	{
		/// <summary>
		/// The provider creates one helper per subscription and sets only one of these four
		/// delegates; the others stay null, which makes the matching event methods do nothing.
		/// </summary>
		public Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxClickedEventHandler m_BoxClickedDelegate = null;
		public Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxDblClickedEventHandler m_BoxDblClickedDelegate = null;
		public Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOverBoxEventHandler m_MouseOverBoxDelegate = null;
		public Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOutOfBoxEventHandler m_MouseOutOfBoxDelegate = null;
		/// <summary>
		/// Cookie returned by Advise for this helper; the provider passes it back to Unadvise when
		/// the subscription is removed.
		/// </summary>
		public int m_dwCookie;
		/// <summary>
		/// Called by the control through the connection point; the four integers reach the subscriber
		/// unchanged in its event argument, with this sink as sender.
		/// </summary>
		public void BoxClicked(int a, int b, int c, int d)
		{
			if (m_BoxClickedDelegate != null) 
				m_BoxClickedDelegate(this, new _ICscErrorMatrixEvents_BoxClickedEvent(a, b, c, d));
		}

		/// <summary>
		/// Works the same way as BoxClicked for a double click, copying the four integers into the
		/// event object.
		/// </summary>
		public void BoxDblClicked(int a, int b, int c, int d)
		{
			if (m_BoxDblClickedDelegate != null) 
				m_BoxDblClickedDelegate(this, new _ICscErrorMatrixEvents_BoxDblClickedEvent(a, b, c, d));
		}

		public void MouseOverBox(int a, int b, int c, int d)
		{
			if (m_MouseOverBoxDelegate != null) 
				m_MouseOverBoxDelegate(this, new _ICscErrorMatrixEvents_MouseOverBoxEvent(a, b, c, d));
		}

		/// <summary>
		/// Unlike the other three events, this one carries no arguments and the delegate is invoked
		/// without a sender.
		/// </summary>
		public void MouseOutOfBox()
		{
			if (m_MouseOutOfBoxDelegate != null) 
				m_MouseOutOfBoxDelegate();
		}
		/// <summary>
		/// The constructor is internal, so only code in this assembly, such as the provider's add_
		/// methods, creates helpers.
		/// </summary>
		internal _ICscErrorMatrixEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_BoxClickedDelegate = null;
			m_BoxDblClickedDelegate = null;
			m_MouseOverBoxDelegate = null;
			m_MouseOutOfBoxDelegate = null;
		}
	}
	/// <summary>
	/// _ICscErrorMatrixEvents_EventProvider.
	/// </summary>
	internal sealed partial class _ICscErrorMatrixEvents_EventProvider : Galtarix.Cascade.Stat._ICscErrorMatrixEvents_Event, IDisposable
	{
		/// <summary>
		/// Weak, so the provider does not keep the control alive; the target is read only in Init.
		/// </summary>
		private System.WeakReference m_wkConnectionPointContainer = null;
		/// <summary>
		/// Holds one sink helper per added handler; it is null before the first add and again after
		/// the last remove.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers = null;
		/// <summary>
		/// Also serves as the initialized flag: each add_ method calls Init while this is null.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;

		private void Init()
		{
			// Target is cast and called without a null check, so the control must still be alive
			// whenever Init runs.
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
			// The GUID built from these bytes selects which outgoing interface's connection point
			// the container returns.
			System.Guid guid = new System.Guid(new byte[] { 0xEA, 0x0A, 0x08, 0x9E, 0x2A, 0x71, 0x0C, 0x49, 0x87, 0x50, 0x2E, 0x67, 0xD1, 0x41, 0xFC, 0xDF });
			((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref guid, out pConnectionPoint);
			m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(pConnectionPoint));
			// A fresh list is started each time the connection point is looked up again.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		public void add_BoxClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxClickedEventHandler handler)
		{
			// Locking the provider serializes all add and remove calls, which keeps the list and
			// the connection point consistent with each other.
			lock(this)
			{
				if (m_ConnectionPoint == null) {
					Init();
				}
				// A new helper is made for every handler, so adding the same delegate twice
				// advises two sinks and the event reaches it twice until both are removed.
				_ICscErrorMatrixEvents_SinkHelper helper = new _ICscErrorMatrixEvents_SinkHelper();
				int cookie = 0;
				// The connection point calls back into the helper through the events interface the
				// helper implements, and the cookie identifies this advise for Unadvise.
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_BoxClickedDelegate = handler;
				m_aEventSinkHelpers.Add(helper);
			}
		}
		public void remove_BoxClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxClickedEventHandler handler)
		{
			lock(this)
			{
				if (m_aEventSinkHelpers != null) {
					// count is read before any removal, and the loop breaks right after RemoveAt,
					// so the shifted indices are never read.
					for (int index = 0, count = m_aEventSinkHelpers.Count; index < count; index++) {
						_ICscErrorMatrixEvents_SinkHelper helper = (_ICscErrorMatrixEvents_SinkHelper)(m_aEventSinkHelpers[index]);
						// Delegate Equals compares target and method, so a handler built again
						// from the same method on the same object still matches; each call removes
						// only the first match.
						if (helper.m_BoxClickedDelegate != null && helper.m_BoxClickedDelegate.Equals(handler)) {
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							// Because count was read before RemoveAt, count == 1 means the list is
							// now empty; the connection point is released and both fields are
							// nulled so the next add_ runs Init again.
							if (count == 1) { // If only one element in list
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
		/// Same steps as add_BoxClicked, storing the handler in the double-click slot of its own
		/// helper.
		/// </summary>
		public void add_BoxDblClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxDblClickedEventHandler handler)
		{
			lock(this)
			{
				if (m_ConnectionPoint == null) {
					Init();
				}
				_ICscErrorMatrixEvents_SinkHelper helper = new _ICscErrorMatrixEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_BoxDblClickedDelegate = handler;
				m_aEventSinkHelpers.Add(helper);
			}
		}
		/// <summary>
		/// Matches only helpers whose double-click delegate is set, so a handler added for another
		/// event is never unadvised here.
		/// </summary>
		public void remove_BoxDblClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxDblClickedEventHandler handler)
		{
			lock(this)
			{
				if (m_aEventSinkHelpers != null) {
					for (int index = 0, count = m_aEventSinkHelpers.Count; index < count; index++) {
						_ICscErrorMatrixEvents_SinkHelper helper = (_ICscErrorMatrixEvents_SinkHelper)(m_aEventSinkHelpers[index]);
						if (helper.m_BoxDblClickedDelegate != null && helper.m_BoxDblClickedDelegate.Equals(handler)) {
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if (count == 1) { // If only one element in list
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
		/// Same steps as add_BoxClicked for the mouse-over event.
		/// </summary>
		public void add_MouseOverBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOverBoxEventHandler handler)
		{
			lock(this)
			{
				if (m_ConnectionPoint == null) {
					Init();
				}
				_ICscErrorMatrixEvents_SinkHelper helper = new _ICscErrorMatrixEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_MouseOverBoxDelegate = handler;
				m_aEventSinkHelpers.Add(helper);
			}
		}
		/// <summary>
		/// Same search and release as remove_BoxClicked, keyed on the mouse-over delegate.
		/// </summary>
		public void remove_MouseOverBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOverBoxEventHandler handler)
		{
			lock(this)
			{
				if (m_aEventSinkHelpers != null) {
					for (int index = 0, count = m_aEventSinkHelpers.Count; index < count; index++) {
						_ICscErrorMatrixEvents_SinkHelper helper = (_ICscErrorMatrixEvents_SinkHelper)(m_aEventSinkHelpers[index]);
						if (helper.m_MouseOverBoxDelegate != null && helper.m_MouseOverBoxDelegate.Equals(handler)) {
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if (count == 1) { // If only one element in list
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
		/// Same steps as add_BoxClicked, storing the argument-less handler.
		/// </summary>
		public void add_MouseOutOfBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOutOfBoxEventHandler handler)
		{
			lock(this)
			{
				if (m_ConnectionPoint == null) {
					Init();
				}
				_ICscErrorMatrixEvents_SinkHelper helper = new _ICscErrorMatrixEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_MouseOutOfBoxDelegate = handler;
				m_aEventSinkHelpers.Add(helper);
			}
		}
		public void remove_MouseOutOfBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOutOfBoxEventHandler handler)
		{
			lock(this)
			{
				// Does nothing if no handler has been added since the last reset, because the list
				// is still null.
				if (m_aEventSinkHelpers != null) {
					for (int index = 0, count = m_aEventSinkHelpers.Count; index < count; index++) {
						_ICscErrorMatrixEvents_SinkHelper helper = (_ICscErrorMatrixEvents_SinkHelper)(m_aEventSinkHelpers[index]);
						if (helper.m_MouseOutOfBoxDelegate != null && helper.m_MouseOutOfBoxDelegate.Equals(handler)) {
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if (count == 1) { // If only one element in list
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
		/// The cast to IConnectionPointContainer throws InvalidCastException for an object that
		/// lacks that interface, so a wrong container fails here rather than at the first add.
		/// </summary>
		public _ICscErrorMatrixEvents_EventProvider(object container)
		{
			m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container), false);
		}
		public void Dispose()
		{
			typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
			System.GC.SuppressFinalize(this);
		}
	}
	// Source interface to hook up events.
	[TypeLibType(((System.Int16)(0)))]
	[ComImport, Guid("E21CB455-C98C-4C89-9058-A376CDD3A8B0"), ComEventInterface(typeof(Galtarix.Cascade.Stat._ICscErrorMatrixEvents), typeof(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_SinkHelper))]
	public interface _ICscErrorMatrixEvents_Event  {
		/// <summary>
		/// Event accessor contract that the provider implements; each add/remove pair maps to one
		/// event of the control.
		/// </summary>
		void add_BoxClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxClickedEventHandler handler);

		void remove_BoxClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxClickedEventHandler handler);

		void add_BoxDblClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxDblClickedEventHandler handler);

		void remove_BoxDblClicked(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_BoxDblClickedEventHandler handler);

		void add_MouseOverBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOverBoxEventHandler handler);

		void remove_MouseOverBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOverBoxEventHandler handler);

		void add_MouseOutOfBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOutOfBoxEventHandler handler);

		void remove_MouseOutOfBox(Galtarix.Cascade.Stat._ICscErrorMatrixEvents_MouseOutOfBoxEventHandler handler);
	}
	// CscErrorMatrixClass.
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("Galtarix.Cascade.Stat._ICscErrorMatrixEvents\0\0")]
	[Guid("8223ABC0-EBDB-4AE7-8F6F-F993C3C3B5F3")]
	public partial class CscErrorMatrixClass : ICscErrorMatrix, CscErrorMatrix, _ICscErrorMatrixEvents_Event {
		/// <summary>
		/// InternalCall on a ComImport class routes these calls to the COM object's implementation,
		/// and the DispId values identify each member for dispatch-based calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern void  Display([MarshalAs(UnmanagedType.Interface)]  Galtarix.Cascade.Project.ICscProject pProject, [MarshalAs(UnmanagedType.Interface)]  Galtarix.Cascade.Project.ICscDocNode pRootNode);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern void  Clear();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		public virtual extern int  GetDocumentCount(int Row, int Column);
		/// <summary>
		/// The result comes back as a SAFEARRAY of IDispatch pointers, which is marshalled into a
		/// managed array of document nodes.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(9)]
		public virtual extern void  FilterDocNodes([In] int DefClassID, [In] int ClsClassId, [MarshalAs(UnmanagedType.SafeArray,SafeArraySubType=VarEnum.VT_DISPATCH)] out Galtarix.Cascade.Project.ICscDocNode[] ppDocNodes);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(32)]
		public virtual extern void  RefreshDisplay();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(34)]
		public virtual extern void  Calculate([MarshalAs(UnmanagedType.Interface)]  Galtarix.Cascade.Project.ICscProject pProject, [MarshalAs(UnmanagedType.Interface)]  Galtarix.Cascade.Project.ICscDocNode pRootNode);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(35)]
		public virtual extern void  ReleaseMouseStatus();
	}
}
