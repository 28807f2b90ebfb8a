/*
 * Bridges COM connection-point events from the discovery component to .NET delegates. The event
 * provider holds a weak reference to the component's connection-point container and looks up the
 * connection point only when the first handler is added. Each added handler then gets its own sink
 * helper, advised separately and tracked by its cookie. When the component calls OnProgress or
 * OnPerformOCR on a sink, the helper forwards the call to the single delegate it holds and ignores
 * the other event. Removing a handler unadvises its sink, and removing the last one releases the
 * connection point, so the next add starts over.
 */
using System;

using System.Runtime.InteropServices;

namespace Galtarix.Cascade.InfoDiscovery
{
    
    /// <summary>
    /// cancel is passed by reference, so a handler can set it and the new value returns to the
    /// component through the sink's ref parameter.
    /// </summary>
    public delegate void _ICscInformationDiscoveryEvents_OnProgressEventHandler(int progress, int total, string message, bool done, ref bool cancel);
    
    [ClassInterface(ClassInterfaceType.None),
    TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _ICscInformationDiscoveryEvents_SinkHelper : _ICscInformationDiscoveryEvents
    {
        /// <summary>
        /// At most one of the two delegates is set on any helper, by whichever event's add accessor
        /// created it.
        /// </summary>
        public _ICscInformationDiscoveryEvents_OnProgressEventHandler m_OnProgressDelegate;
        
        public _ICscInformationDiscoveryEvents_OnPerformOCREventHandler m_OnPerformOCRDelegate;
        
        /// <summary>
        /// Holds the cookie returned by Advise; remove passes it to Unadvise to disconnect exactly
        /// this sink.
        /// </summary>
        public int m_dwCookie;
        
        public void OnProgress(int progress, int total, string message, bool done, ref bool cancel)
        {
			// A null delegate, as on a helper made for the other event, makes the callback do
			// nothing and leaves cancel untouched.
			if(m_OnProgressDelegate != null)
			{
				this.m_OnProgressDelegate(progress, total, message, done, ref cancel);
				return;
			}
		}
        
        public void OnPerformOCR(ICscXDocument document)
        {
			if(m_OnPerformOCRDelegate != null)
			{
				this.m_OnPerformOCRDelegate(document);
				return;
			}
		}
        
        /// <summary>
        /// Internal, so only code in this assembly, such as the provider's add accessors, can
        /// create helpers.
        /// </summary>
        internal _ICscInformationDiscoveryEvents_SinkHelper()
        {
			this.m_dwCookie = 0;
			m_OnProgressDelegate = null;
			m_OnPerformOCRDelegate = null;
			return;
		}
	}
    
    public delegate void _ICscInformationDiscoveryEvents_OnPerformOCREventHandler(ICscXDocument document);

    internal sealed partial class _ICscInformationDiscoveryEvents_EventProvider : _ICscInformationDiscoveryEvents_Event, IDisposable
    {
        /// <summary>
        /// A weak reference, so the provider does not keep the component alive; Init dereferences
        /// it when the first handler is added.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// Holds the sink helpers shared by both events, in the order they were added; it is null
        /// until Init runs and becomes null again after the last removal.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null means not connected, and add tests this to decide whether to call Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Finds the connection point for the event interface whose Guid is built below. If the
        /// weak target has been collected, Target is null and the call throws before any field is
        /// set; the lookup also throws if the container offers no such point.
        /// </summary>
        private void Init()
        {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp_ConnectionPoint = null;
			System.Guid tmp_uuid = new System.Guid(new byte[]{ 0xb1, 0xe9, 0xe1, 0x07, 0xcd, 0x62, 0x50, 0x4d, 0x8b, 0x70, 0x76, 0xb9, 0xa9, 0xfa, 0xc5, 0x63 });
			((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref tmp_uuid, out tmp_ConnectionPoint);
			m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint) tmp_ConnectionPoint);
			// A fresh list on every Init means a reconnect after the last removal starts empty.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
			return;
		}
        
        public event _ICscInformationDiscoveryEvents_OnProgressEventHandler OnProgress
        {
            add
            {
			    _ICscInformationDiscoveryEvents_SinkHelper tmp_SinkHelper;
			    int tmp_dwCookie;
			    // Locking the provider serializes add and remove, so Init runs once and the list
			    // and connection point change together.
			    lock(this)
			    {
				    if((m_ConnectionPoint == null))
				    {
					    this.Init();
				    }
				    tmp_SinkHelper = new _ICscInformationDiscoveryEvents_SinkHelper();
				    tmp_dwCookie = 0;
				    // If Advise throws, the helper is never added to the list.
				    this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
				    tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
				    tmp_SinkHelper.m_OnProgressDelegate = value;
				    m_aEventSinkHelpers.Add(tmp_SinkHelper);
			    }
		    }
            remove
            {
			    lock(this)
			    {
				    if((m_aEventSinkHelpers != null))
				    {
					    int num = m_aEventSinkHelpers.Count;
					    for(int i = 0; (i < num); i = (i + 1) )
					    {
						    _ICscInformationDiscoveryEvents_SinkHelper tmp_SinkHelper = ((_ICscInformationDiscoveryEvents_SinkHelper) m_aEventSinkHelpers[i]);
						    // Delegate.Equals matches by target and method. If a handler was added
						    // twice, each remove takes only the first match, and removing a
						    // handler that is not present changes nothing.
						    if(((tmp_SinkHelper.m_OnProgressDelegate != null) 
									    && tmp_SinkHelper.m_OnProgressDelegate.Equals(value)))
						    {
							    m_aEventSinkHelpers.RemoveAt(i);
							    this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							    // num is the count taken before RemoveAt. With one helper in the
							    // list, num is 1, the list is now empty, and the point is
							    // released. Because both events share the list, this happens only
							    // when no handler of either event remains.
							    if((num <= 1))
							    {
								    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
								    m_ConnectionPoint = null;
								    m_aEventSinkHelpers = null;
								    break;
							    }
							    break;
						    }
					    }
				    }
			    }
		    }
        }
        
        public event _ICscInformationDiscoveryEvents_OnPerformOCREventHandler OnPerformOCR
        {
            add
            {
			    _ICscInformationDiscoveryEvents_SinkHelper tmp_SinkHelper;
			    int tmp_dwCookie;
			    lock(this)
			    {
				    if((m_ConnectionPoint == null))
				    {
					    this.Init();
				    }
				    tmp_SinkHelper = new _ICscInformationDiscoveryEvents_SinkHelper();
				    tmp_dwCookie = 0;
				    this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
				    tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
				    tmp_SinkHelper.m_OnPerformOCRDelegate = value;
				    m_aEventSinkHelpers.Add(tmp_SinkHelper);
			    }
		    }
            remove
            {
			    lock(this)
			    {
				    // Uses the same matching and release rule as OnProgress's remove, keyed on the
				    // OCR delegate.
				    if((m_aEventSinkHelpers != null))
				    {
					    int num = m_aEventSinkHelpers.Count;
					    for(int i = 0; (i < num); i = (i + 1) )
					    {
						    _ICscInformationDiscoveryEvents_SinkHelper tmp_SinkHelper = ((_ICscInformationDiscoveryEvents_SinkHelper) m_aEventSinkHelpers[i]);
						    if(((tmp_SinkHelper.m_OnPerformOCRDelegate != null) 
									    && tmp_SinkHelper.m_OnPerformOCRDelegate.Equals(value)))
						    {
							    m_aEventSinkHelpers.RemoveAt(i);
							    this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							    if((num <= 1))
							    {
								    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
								    m_ConnectionPoint = null;
								    m_aEventSinkHelpers = null;
								    break;
							    }
							    break;
						    }
					    }
				    }
			    }
		    }
        }
        
        /// <summary>
        /// The cast throws InvalidCastException right away if the object is not a connection-point
        /// container.
        /// </summary>
        public _ICscInformationDiscoveryEvents_EventProvider(object connectionPointContainer)
        {
			m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) (connectionPointContainer)), false);
			return;
		}
        
        public void Dispose()
        {
			// Invokes Finalize through reflection, since C# code cannot call it directly, then
			// suppresses finalization so the garbage collector does not run it a second time.
			typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
			GC.SuppressFinalize(this);
			return;
		}
	}
    
    /// <summary>
    /// The provider implements both events with add and remove accessors that each connect a new
    /// sink.
    /// </summary>
    public interface _ICscInformationDiscoveryEvents_Event
    {
        event _ICscInformationDiscoveryEvents_OnProgressEventHandler OnProgress;

        event _ICscInformationDiscoveryEvents_OnPerformOCREventHandler OnPerformOCR;

    }

}
