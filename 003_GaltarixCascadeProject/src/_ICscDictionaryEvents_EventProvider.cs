/*
 * Connects .NET event handlers to a COM object's connection point for the dictionary events
 * interface. An add finds the connection point through the container given to the constructor,
 * looking it up only when it is not yet held. The add then advises a new
 * _ICscDictionaryEvents_SinkHelper and records that helper with its cookie in one list shared by
 * both events. A remove unadvises the first helper holding an equal delegate. Once the last helper
 * is gone, it releases the connection point so that a later add looks it up again. Dispose
 * unadvises all remaining helpers at once, and all three paths lock on the instance.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
namespace Galtarix.Cascade.Project
{
	internal sealed partial class _ICscDictionaryEvents_EventProvider : _ICscDictionaryEvents_Event, IDisposable
	{
		/// <summary>
		/// Set once in the constructor; Init queries it again each time the connection point has
		/// been released.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Holds one helper per add, for both events together; remove and Dispose null it together
		/// with m_ConnectionPoint.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;
		private void Init()
		{
			IConnectionPoint cp = null;
			Guid tmpGuid;
			// These 16 bytes are the identifier of the outgoing interface whose connection point
			// is requested.
			byte[] tmpAry = { 219, 240, 41, 107, 199, 192, 37, 67, 164, 159, 70, 151, 150, 193, 74, 144 };
			tmpGuid = new Guid(tmpAry);
			this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out cp);
			this.m_ConnectionPoint = (IConnectionPoint)cp;
			this.m_aEventSinkHelpers = new ArrayList();
		}
		public event _ICscDictionaryEvents_OnCopyImportFileEventHandler OnCopyImportFile
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscDictionaryEvents_SinkHelper tmpSinkHelper = new _ICscDictionaryEvents_SinkHelper();
					int tmpCookie;
					// Unadvise needs this cookie later, so it is stored on the helper. The
					// delegate is set only after Advise, so a callback arriving in between finds a
					// null field and does nothing.
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_OnCopyImportFileDelegate = value;
					this.m_aEventSinkHelpers.Add(tmpSinkHelper);
				}
			}
			remove
			{
				lock (this)
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int tmpCount = this.m_aEventSinkHelpers.Count;
						for (int tmpIndex = 0; tmpIndex < tmpCount; tmpIndex++)
						{
							_ICscDictionaryEvents_SinkHelper tmpEventSinkHelper = (_ICscDictionaryEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_OnCopyImportFileDelegate != null)
							{
								// Delegates compare equal by target and method, so a fresh
								// delegate to the same method matches. Only the first match is
								// removed, so a handler added twice must be removed twice.
								if (tmpEventSinkHelper.m_OnCopyImportFileDelegate.Equals(value))
								{
									this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
									this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
									// tmpCount was read before RemoveAt and counts helpers of both
									// events. For example, with one OnCopyImportFile and one
									// OnImportDictionary helper it is 2, so removing either one
									// keeps the connection point.
									if (tmpCount == 1)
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
		}

		public event _ICscDictionaryEvents_OnImportDictionaryEventHandler OnImportDictionary
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscDictionaryEvents_SinkHelper tmpSinkHelper = new _ICscDictionaryEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_OnImportDictionaryDelegate = value;
					this.m_aEventSinkHelpers.Add(tmpSinkHelper);
				}
			}
			remove
			{
				lock (this)
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int tmpCount = this.m_aEventSinkHelpers.Count;
						for (int tmpIndex = 0; tmpIndex < tmpCount; tmpIndex++)
						{
							_ICscDictionaryEvents_SinkHelper tmpEventSinkHelper = (_ICscDictionaryEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_OnImportDictionaryDelegate != null)
							{
								// Only helpers created by this event's add have this field set;
								// helpers for OnCopyImportFile are passed over.
								if (tmpEventSinkHelper.m_OnImportDictionaryDelegate.Equals(value))
								{
									this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
									this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
									if (tmpCount == 1)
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
		}

		public _ICscDictionaryEvents_EventProvider(object container)
		{
			this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
		}

		public void Dispose()
		{
			// The connection points are released here and finalization is then suppressed, so it
			// does not run a second time.
			lock (this)
			{
				// A null connection point means nothing is subscribed, and the helper list has
				// already been nulled with it.
				if (this.m_ConnectionPoint != null)
				{
					int tmpCount = this.m_aEventSinkHelpers.Count;
					for (int tmpIndex = 0; tmpIndex < tmpCount; tmpIndex++)
					{
						_ICscDictionaryEvents_SinkHelper tmpEventSinkHelper = (_ICscDictionaryEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
						this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
					}
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
					this.m_ConnectionPoint = null;
					this.m_aEventSinkHelpers = null;
				}
			}
			GC.SuppressFinalize(this);
		}
	}
}
