/*
 * Bridges a COM object's connection-point event source to five .NET events: page start, page end,
 * recognized rectangles, percentage and rotation. Every add accessor finds the connection point
 * through Init if needed, then advises a new sink helper that carries only that one handler, and
 * keeps the helper with its cookie in a shared list. Every remove accessor finds the first helper
 * holding an equal delegate and unadvises its cookie. When the list held only that helper, it also
 * releases the connection point, so the next add starts over. All accessors lock on the instance,
 * so add, remove and Init never interleave.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace Galtarix.Memphis.FR
{
	internal sealed partial class _IMpsPageRecognizerEventsFR_EventProvider : _IMpsPageRecognizerEventsFR_Event, IDisposable
	{
		/// <summary>
		/// Holds the container weakly, so this provider does not keep the COM object alive; Init
		/// needs the target to still exist when the first handler is added.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;

		/// <summary>
		/// Sink helpers currently advised, one per added handler; null before the first add and
		/// again after the last remove.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Null means not connected; each add accessor tests it to decide whether Init must run
		/// first.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			IConnectionPoint connectionPoint = null;
			// Interface ID of the event interface whose connection point is requested; the bytes
			// are passed to the Guid constructor as they stand.
			Guid riid = new Guid(new byte[16]
			{
			106,
			108,
			64,
			95,
			117,
			228,
			248,
			73,
			137,
			153,
			243,
			175,
			91,
			253,
			155,
			227
			});
			((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out connectionPoint);
			m_ConnectionPoint = (IConnectionPoint)connectionPoint;
			// A new empty list on each Init, so a reconnect after the last remove starts with no
			// stale helpers.
			m_aEventSinkHelpers = new ArrayList();
		}

		public event _IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler OnStartPageProcessing
		{
			add
			{
				bool lockTaken = false;
				try
				{
					// Passing lockTaken lets the finally block exit the monitor only if Enter
					// actually acquired it.
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					// One helper per subscription: the same handler added twice gets two helpers
					// and two cookies, and needs two removes.
					_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
					int pdwCookie = 0;
					// Advise returns the cookie that Unadvise later needs, and it is stored on the
					// helper before the helper joins the list; if Advise throws, the helper is
					// never added.
					m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
					sinkHelper.m_dwCookie = pdwCookie;
					sinkHelper.m_OnStartPageProcessingDelegate = value;
					m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					// Null when nothing was added yet or the last helper was already removed, so
					// removing is then a no-op.
					if (m_aEventSinkHelpers == null)
					{
						return;
					}
					// Count is taken before removal; because the loop returns right after
					// RemoveAt, the shifted indices are never read.
					int count = m_aEventSinkHelpers.Count;
					for (int i = 0; i < count; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						// Helpers for other events leave this delegate field null, hence the null
						// check; Equals matches delegates by target and method. A handler with no
						// match leaves everything unchanged.
						if (sinkHelper.m_OnStartPageProcessingDelegate != null && sinkHelper.m_OnStartPageProcessingDelegate.Equals(value))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
							// count is the size before removal, so a count of 1 means the list is
							// now empty: the connection point's COM reference is released and both
							// fields are reset, so the next add calls Init again.
							if (count <= 1)
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							return;
						}
					}
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// Same add and remove pattern as OnStartPageProcessing, with the handler kept in the
		/// end-of-page delegate field of its own helper.
		/// </summary>
		public event _IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler OnEndPageProcessing
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
					int pdwCookie = 0;
					m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
					sinkHelper.m_dwCookie = pdwCookie;
					sinkHelper.m_OnEndPageProcessingDelegate = value;
					m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers == null)
					{
						return;
					}
					int count = m_aEventSinkHelpers.Count;
					for (int i = 0; i < count; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (sinkHelper.m_OnEndPageProcessingDelegate != null && sinkHelper.m_OnEndPageProcessingDelegate.Equals(value))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
							if (count <= 1)
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							return;
						}
					}
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// Same pattern again; the handler lives in the recognized-rectangle delegate field, and
		/// removal only inspects that field.
		/// </summary>
		public event _IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler OnReportRecognizedRect
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
					int pdwCookie = 0;
					m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
					sinkHelper.m_dwCookie = pdwCookie;
					sinkHelper.m_OnReportRecognizedRectDelegate = value;
					m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers == null)
					{
						return;
					}
					int count = m_aEventSinkHelpers.Count;
					for (int i = 0; i < count; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (sinkHelper.m_OnReportRecognizedRectDelegate != null && sinkHelper.m_OnReportRecognizedRectDelegate.Equals(value))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
							if (count <= 1)
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							return;
						}
					}
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// Same pattern, using the percentage delegate field of each helper.
		/// </summary>
		public event _IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler OnReportPercentage
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
					int pdwCookie = 0;
					m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
					sinkHelper.m_dwCookie = pdwCookie;
					sinkHelper.m_OnReportPercentageDelegate = value;
					m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers == null)
					{
						return;
					}
					int count = m_aEventSinkHelpers.Count;
					for (int i = 0; i < count; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (sinkHelper.m_OnReportPercentageDelegate != null && sinkHelper.m_OnReportPercentageDelegate.Equals(value))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
							if (count <= 1)
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							return;
						}
					}
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// Same pattern, using the rotation delegate field; the last remove of any of the five
		/// events can release the shared connection point.
		/// </summary>
		public event _IMpsPageRecognizerEventsFR_OnRotateEventHandler OnRotate
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
					int pdwCookie = 0;
					m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
					sinkHelper.m_dwCookie = pdwCookie;
					sinkHelper.m_OnRotateDelegate = value;
					m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers == null)
					{
						return;
					}
					int count = m_aEventSinkHelpers.Count;
					for (int i = 0; i < count; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper sinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (sinkHelper.m_OnRotateDelegate != null && sinkHelper.m_OnRotateDelegate.Equals(value))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
							if (count <= 1)
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							return;
						}
					}
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// The cast makes a container that lacks IConnectionPointContainer fail here with
		/// InvalidCastException rather than at the first add.
		/// </summary>
		public _IMpsPageRecognizerEventsFR_EventProvider(object container)
		{
			m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)container, false);
		}

		public void Dispose()
		{
			// Reflection invocation dispatches virtually, so any finalizer this class defines runs
			// now on the calling thread; the next line then keeps the garbage collector from
			// running it a second time.
			typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
			GC.SuppressFinalize(this);
		}
	}
}
