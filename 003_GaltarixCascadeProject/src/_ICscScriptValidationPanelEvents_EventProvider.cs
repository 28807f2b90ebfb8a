/*
 * Connects .NET event handlers to a COM object's connection point for the script validation panel
 * events interface, which carries nine events. Every add, whatever the event, finds the connection
 * point through the container given to the constructor if it is not yet held. It then advises a
 * fresh _ICscScriptValidationPanelEvents_SinkHelper and appends it with its cookie to one list
 * shared by all nine events. A remove unadvises the first helper whose field for that event holds
 * an equal delegate; if that empties the list, it releases the connection point so the next add
 * starts over. Dispose tears down every remaining subscription through ReleaseEventSinks, and all
 * paths lock on the instance.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;

namespace Galtarix.Cascade.Project
{
	internal sealed partial class _ICscScriptValidationPanelEvents_EventProvider : _ICscScriptValidationPanelEvents_Event, IDisposable
	{
		/// <summary>
		/// Given by the constructor; Init queries it again each time the connection point has been
		/// released.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Holds the helpers of all nine events in the order they were added; remove and
		/// ReleaseEventSinks null it together with m_ConnectionPoint.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Null until the first add, and null again after the last helper is removed or the sinks
		/// are released.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Called only from the add accessors while the lock is held and m_ConnectionPoint is null;
		/// it starts the helper list over as an empty one.
		/// </summary>
		private void Init()
		{
			IConnectionPoint cp = null;
			Guid tmpGuid;
			// These 16 bytes are the identifier of the outgoing interface whose connection point
			// is requested.
			byte[] tmpAry = { 69, 114, 104, 210, 228, 128, 85, 79, 174, 11, 221, 142, 195, 68, 231, 225 };
			tmpGuid = new Guid(tmpAry);
			this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out cp);
			this.m_ConnectionPoint = (IConnectionPoint)cp;
			this.m_aEventSinkHelpers = new ArrayList();
		}
		public event _ICscScriptValidationPanelEvents_ButtonClickedEventHandler ButtonClicked
		{
			add
			{
				// The lock makes the null check, Init and the list append one step, so two threads
				// adding at once do not both look up the connection point.
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					// Each add gets its own helper, even for a handler already added. The helper
					// carries only this event's delegate, so the source calling any other method
					// on it does nothing.
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					// Unadvise takes this cookie later. The delegate is stored after Advise, so a
					// callback arriving in between finds a null field and is ignored.
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_ButtonClickedDelegate = value;
					this.m_aEventSinkHelpers.Add(tmpSinkHelper);
				}
			}
			remove
			{
				lock (this)
				{
					// Null means no handler is subscribed; a remove then does nothing and does not
					// throw.
					if (this.m_aEventSinkHelpers != null)
					{
						int tmpCount = this.m_aEventSinkHelpers.Count;
						for (int tmpIndex = 0; tmpIndex < tmpCount; tmpIndex++)
						{
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							// Helpers added for the other eight events have a null ButtonClicked
							// field and are skipped.
							if (tmpEventSinkHelper.m_ButtonClickedDelegate != null)
							{
								// Delegates compare equal by target and method, so a fresh
								// delegate to the same method matches. The break means one remove
								// undoes one add.
								if (tmpEventSinkHelper.m_ButtonClickedDelegate.Equals(value))
								{
									this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
									this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
									// tmpCount was taken before RemoveAt and counts helpers of all
									// events. Example: ButtonClicked and FolderLoaded each added
									// once give 2, so removing ButtonClicked keeps the connection
									// point; removing FolderLoaded next sees 1 and releases it.
									if (tmpCount == 1)
									{
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									// Leaving the loop right after RemoveAt keeps the old tmpCount
									// from indexing past the shortened list.
									break;
								}
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Subscribes and unsubscribes in the same way as ButtonClicked, storing the handler in the
		/// helper's BeforeComboBoxDropDown field.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_BeforeComboBoxDropDownEventHandler BeforeComboBoxDropDown
		{
			add
			{
				lock (this)
				{
					// Init runs on the first add of any event, or on the first add after the list
					// has emptied.
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_BeforeComboBoxDropDownDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_BeforeComboBoxDropDownDelegate != null)
							{
								if (tmpEventSinkHelper.m_BeforeComboBoxDropDownDelegate.Equals(value))
								{
									this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
									this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
									// Releasing here also nulls the list, so a following remove of
									// any event returns at the null check.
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

		/// <summary>
		/// Same pattern; the match test in remove reads only the AfterComboboxItemSelected field.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_AfterComboboxItemSelectedEventHandler AfterComboboxItemSelected
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_AfterComboboxItemSelectedDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_AfterComboboxItemSelectedDelegate != null)
							{
								// A handler added to another event is not removed here, even if it
								// is the same delegate instance.
								if (tmpEventSinkHelper.m_AfterComboboxItemSelectedDelegate.Equals(value))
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

		/// <summary>
		/// Same add and remove pattern, keyed on the helper's FolderLoaded field.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_FolderLoadedEventHandler FolderLoaded
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					// If Advise throws, no helper is added to the list and the handler stays
					// unsubscribed, though a connection point found by Init stays held.
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_FolderLoadedDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_FolderLoadedDelegate != null)
							{
								if (tmpEventSinkHelper.m_FolderLoadedDelegate.Equals(value))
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

		/// <summary>
		/// Same pattern, keyed on the AfterFieldConfirmed field of each helper.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_AfterFieldConfirmedEventHandler AfterFieldConfirmed
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_AfterFieldConfirmedDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_AfterFieldConfirmedDelegate != null)
							{
								if (tmpEventSinkHelper.m_AfterFieldConfirmedDelegate.Equals(value))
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

		/// <summary>
		/// Same pattern, keyed on the AfterFieldChanged field of each helper.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_AfterFieldChangedEventHandler AfterFieldChanged
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_AfterFieldChangedDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_AfterFieldChangedDelegate != null)
							{
								if (tmpEventSinkHelper.m_AfterFieldChangedDelegate.Equals(value))
								{
									this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
									this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
									// Only removing the last remaining helper, of any event,
									// triggers the release below.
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

		/// <summary>
		/// Same pattern, keyed on the FieldGotFocus field of each helper.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_FieldGotFocusEventHandler FieldGotFocus
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_FieldGotFocusDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_FieldGotFocusDelegate != null)
							{
								if (tmpEventSinkHelper.m_FieldGotFocusDelegate.Equals(value))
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

		/// <summary>
		/// Same pattern, keyed on the ButtonDialogClosed field of each helper.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_ButtonDialogClosedEventHandler ButtonDialogClosed
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_ButtonDialogClosedDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_ButtonDialogClosedDelegate != null)
							{
								if (tmpEventSinkHelper.m_ButtonDialogClosedDelegate.Equals(value))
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

		/// <summary>
		/// Same pattern, keyed on the InitializeComboBox field of each helper.
		/// </summary>
		public event _ICscScriptValidationPanelEvents_InitializeComboBoxEventHandler InitializeComboBox
		{
			add
			{
				lock (this)
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					_ICscScriptValidationPanelEvents_SinkHelper tmpSinkHelper = new _ICscScriptValidationPanelEvents_SinkHelper();
					int tmpCookie;
					this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
					tmpSinkHelper.m_dwCookie = tmpCookie;
					tmpSinkHelper.m_InitializeComboBoxDelegate = value;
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
							_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
							if (tmpEventSinkHelper.m_InitializeComboBoxDelegate != null)
							{
								if (tmpEventSinkHelper.m_InitializeComboBoxDelegate.Equals(value))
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

		/// <summary>
		/// The cast runs at once, so an object without IConnectionPointContainer fails here with
		/// InvalidCastException rather than at the first add.
		/// </summary>
		public _ICscScriptValidationPanelEvents_EventProvider(object container)
		{
			this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
		}

		public void Dispose()
		{
			// The sinks are unadvised here and then finalization is suppressed, keeping the cleanup
			// from running twice.
			this.ReleaseEventSinks();
			GC.SuppressFinalize(this);
		}

		/// <summary>
		/// Unadvises every helper of all nine events by its cookie, then releases the connection
		/// point and drops the list. Afterwards the instance behaves as if no handler had been
		/// added, and a later add starts again with Init.
		/// </summary>
		private void ReleaseEventSinks()
		{
			lock (this)
			{
				// Null means nothing is subscribed, so a second call returns without touching the
				// COM object.
				if (this.m_ConnectionPoint != null)
				{
					int tmpCount = this.m_aEventSinkHelpers.Count;
					for (int tmpIndex = 0; tmpIndex < tmpCount; tmpIndex++)
					{
						_ICscScriptValidationPanelEvents_SinkHelper tmpEventSinkHelper = (_ICscScriptValidationPanelEvents_SinkHelper)this.m_aEventSinkHelpers[tmpIndex];
						this.m_ConnectionPoint.Unadvise(tmpEventSinkHelper.m_dwCookie);
					}
					// Released only after every cookie has been unadvised, since Unadvise is
					// called on this same connection point.
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
					this.m_ConnectionPoint = null;
					this.m_aEventSinkHelpers = null;
				}
			}
		}
	}
}
