/*
 * Turns calls made through the _IMpsViewerEvents interface into .NET delegate calls. The caller
 * invokes one interface method per event. Each method checks its matching public delegate field
 * and, if one is set, calls it with the same arguments; otherwise it returns and does nothing.
 * Arguments passed by ref, such as cancel and keyCode, go through to the handler, so the caller
 * sees whatever value the handler leaves. Apart from the constructor, nothing in this class sets
 * the delegate fields or the cookie; the code that holds the helper assigns them directly.
 */
namespace Galtarix.Memphis.Viewer {
    /// <summary>
    /// FHidden keeps the class out of type library browsing. ClassInterfaceType.None means no class
    /// interface is produced, so COM clients reach the object only through the _IMpsViewerEvents
    /// interface it implements.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _IMpsViewerEvents_SinkHelper : _IMpsViewerEvents
    {
        /// <summary>
        /// There is one public delegate field per interface method, and each stays null until
        /// assigned. A null field makes the matching method do nothing. If a combined multicast
        /// delegate is assigned, its handlers run in order, and for ref arguments each handler sees
        /// the value left by the one before it.
        /// </summary>
        public _IMpsViewerEvents_ZoneAddedEventHandler m_ZoneAddedDelegate;
        public _IMpsViewerEvents_ZoneDeletedEventHandler m_ZoneDeletedDelegate;
        public _IMpsViewerEvents_ZoneMovedEventHandler m_ZoneMovedDelegate;
        public _IMpsViewerEvents_ZoneResizedEventHandler m_ZoneResizedDelegate;
        public _IMpsViewerEvents_ZoneSelectionChangedEventHandler m_ZoneSelectionChangedDelegate;
        public _IMpsViewerEvents_MouseDownEventHandler m_MouseDownDelegate;
        public _IMpsViewerEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _IMpsViewerEvents_MouseUpEventHandler m_MouseUpDelegate;
        public _IMpsViewerEvents_ZoomChangedEventHandler m_ZoomChangedDelegate;
        public _IMpsViewerEvents_KeyDownEventHandler m_KeyDownDelegate;
        public _IMpsViewerEvents_KeyPressEventHandler m_KeyPressDelegate;
        public _IMpsViewerEvents_KeyUpEventHandler m_KeyUpDelegate;
        public _IMpsViewerEvents_OffsetChangedEventHandler m_OffsetChangedDelegate;
        public _IMpsViewerEvents_MouseDoubleClickEventHandler m_MouseDoubleClickDelegate;
        public _IMpsViewerEvents_MouseLeaveEventHandler m_MouseLeaveDelegate;
        public _IMpsViewerEvents_MouseHoverEventHandler m_MouseHoverDelegate;
        public _IMpsViewerEvents_MouseEnterEventHandler m_MouseEnterDelegate;
        public _IMpsViewerEvents_ZoneDeleted2EventHandler m_ZoneDeleted2Delegate;
        public _IMpsViewerEvents_AnnotationAddedEventHandler m_AnnotationAddedDelegate;
        public _IMpsViewerEvents_AnnotationDeletedEventHandler m_AnnotationDeletedDelegate;
        public _IMpsViewerEvents_AnnotationMovedEventHandler m_AnnotationMovedDelegate;
        public _IMpsViewerEvents_AnnotationSelectionChangedEventHandler m_AnnotationSelectionChangedDelegate;
        public _IMpsViewerEvents_AnnotationDeleted2EventHandler m_AnnotationDeleted2Delegate;
        public _IMpsViewerEvents_AnnotationOpenedEventHandler m_AnnotationOpenedDelegate;
        public _IMpsViewerEvents_SelectedZonesMovedEventHandler m_SelectedZonesMovedDelegate;
        public _IMpsViewerEvents_SelectionChangedEventHandler m_SelectionChangedDelegate;
        /// <summary>
        /// The constructor sets this integer to 0, and nothing else in this class reads or changes
        /// it. Its meaning rests with the code that holds the helper.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// A handler can set cancel to true, and the value flows back to the caller through the ref
        /// argument. With no handler attached, cancel keeps the value the caller passed in. The
        /// same rule holds for every method here that takes ref cancel.
        /// </summary>
        public void ZoneAdded(int zone, ref bool cancel)
		{
			if (m_ZoneAddedDelegate != null)
			{
				m_ZoneAddedDelegate(zone, ref cancel);
				return ;
			}
		}

        public void ZoneDeleted(int zone, ref bool cancel)
		{
			if (m_ZoneDeletedDelegate != null)
			{
				m_ZoneDeletedDelegate(zone, ref cancel);
				return ;
			}
		}

        public void ZoneMoved(int zone, ref bool cancel)
		{
			if (m_ZoneMovedDelegate != null)
			{
				m_ZoneMovedDelegate(zone, ref cancel);
				return ;
			}
		}

        public void ZoneResized(int zone, ref bool cancel)
		{
			if (m_ZoneResizedDelegate != null)
			{
				m_ZoneResizedDelegate(zone, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// The selected flag is passed through unchanged along with the zone id, so the handler
        /// learns the new state as well as which zone it applies to.
        /// </summary>
        public void ZoneSelectionChanged(int zone, bool selected, ref bool cancel)
		{
			if (m_ZoneSelectionChangedDelegate != null)
			{
				m_ZoneSelectionChangedDelegate(zone, selected, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// MouseDown and MouseUp take button as short, while MouseMove takes int. Each signature
        /// must stay identical to the interface's, or the class no longer implements it.
        /// </summary>
        public void MouseDown(short button, int x, int y, bool flag, ref bool cancel)
		{
			if (m_MouseDownDelegate != null)
			{
				m_MouseDownDelegate(button, x, y, flag, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// The tool value is passed on as an MpsToolType together with the button, position and the
        /// extra int, all exactly as received.
        /// </summary>
        public void MouseMove(int button, int x, int y, int value, MpsToolType tool, ref bool cancel)
		{
			if (m_MouseMoveDelegate != null)
			{
				m_MouseMoveDelegate(button, x, y, value, tool, ref cancel);
				return ;
			}
		}

        public void MouseUp(short button, int x, int y, ref bool cancel)
		{
			if (m_MouseUpDelegate != null)
			{
				m_MouseUpDelegate(button, x, y, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// Events with no arguments, like this one, only notify; the handler has nothing to change
        /// or cancel.
        /// </summary>
        public void ZoomChanged()
		{
			if (m_ZoomChangedDelegate != null)
			{
				m_ZoomChangedDelegate();
				return ;
			}
		}

        /// <summary>
        /// Because keyCode is passed by ref, a handler that changes it from 65 to 0 makes the
        /// caller read 0 after the call. Shift is passed by value, so any change the handler makes
        /// to it stays local.
        /// </summary>
        public void KeyDown(ref short keyCode, short shift)
		{
			if (m_KeyDownDelegate != null)
			{
				m_KeyDownDelegate(ref keyCode, shift);
				return ;
			}
		}

        /// <summary>
        /// keyAscii follows the same ref rule as keyCode: the caller gets back the value the
        /// handler leaves.
        /// </summary>
        public void KeyPress(ref short keyAscii)
		{
			if (m_KeyPressDelegate != null)
			{
				m_KeyPressDelegate(ref keyAscii);
				return ;
			}
		}

        public void KeyUp(ref short keyCode, short shift)
		{
			if (m_KeyUpDelegate != null)
			{
				m_KeyUpDelegate(ref keyCode, shift);
				return ;
			}
		}

        /// <summary>
        /// The new offset arrives as x and y. With no cancel argument, the handler cannot refuse
        /// the change through this call.
        /// </summary>
        public void OffsetChanged(int x, int y)
		{
			if (m_OffsetChangedDelegate != null)
			{
				m_OffsetChangedDelegate(x, y);
				return ;
			}
		}

        public void MouseDoubleClick(short button, int x, int y, bool flag, ref bool cancel)
		{
			if (m_MouseDoubleClickDelegate != null)
			{
				m_MouseDoubleClickDelegate(button, x, y, flag, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// MouseLeave and MouseHover carry no position, only the cancel flag.
        /// </summary>
        public void MouseLeave(ref bool cancel)
		{
			if (m_MouseLeaveDelegate != null)
			{
				m_MouseLeaveDelegate(ref cancel);
				return ;
			}
		}

        public void MouseHover(ref bool cancel)
		{
			if (m_MouseHoverDelegate != null)
			{
				m_MouseHoverDelegate(ref cancel);
				return ;
			}
		}

        public void MouseEnter(int x, int y, ref bool cancel)
		{
			if (m_MouseEnterDelegate != null)
			{
				m_MouseEnterDelegate(x, y, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// Unlike ZoneDeleted, this method has no cancel argument, so the handler receives only the
        /// zone id and cannot stop anything through it.
        /// </summary>
        public void ZoneDeleted2(int zone)
		{
			if (m_ZoneDeleted2Delegate != null)
			{
				m_ZoneDeleted2Delegate(zone);
				return ;
			}
		}

        public void AnnotationAdded(int annotation, ref bool cancel)
		{
			if (m_AnnotationAddedDelegate != null)
			{
				m_AnnotationAddedDelegate(annotation, ref cancel);
				return ;
			}
		}

        public void AnnotationDeleted(int annotation, ref bool cancel)
		{
			if (m_AnnotationDeletedDelegate != null)
			{
				m_AnnotationDeletedDelegate(annotation, ref cancel);
				return ;
			}
		}

        public void AnnotationMoved(int annotation, ref bool cancel)
		{
			if (m_AnnotationMovedDelegate != null)
			{
				m_AnnotationMovedDelegate(annotation, ref cancel);
				return ;
			}
		}

        public void AnnotationSelectionChanged(int annotation, bool selected, ref bool cancel)
		{
			if (m_AnnotationSelectionChangedDelegate != null)
			{
				m_AnnotationSelectionChangedDelegate(annotation, selected, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// Like ZoneDeleted2, this takes only the id and no cancel flag, unlike AnnotationDeleted.
        /// </summary>
        public void AnnotationDeleted2(int annotation)
		{
			if (m_AnnotationDeleted2Delegate != null)
			{
				m_AnnotationDeleted2Delegate(annotation);
				return ;
			}
		}

        public void AnnotationOpened(int annotation, ref bool cancel)
		{
			if (m_AnnotationOpenedDelegate != null)
			{
				m_AnnotationOpenedDelegate(annotation, ref cancel);
				return ;
			}
		}

        /// <summary>
        /// SelectedZonesMoved and SelectionChanged pass no arguments, so handlers get no ids and
        /// must find out what changed some other way.
        /// </summary>
        public void SelectedZonesMoved()
		{
			if (m_SelectedZonesMovedDelegate != null)
			{
				m_SelectedZonesMovedDelegate();
				return ;
			}
		}

        public void SelectionChanged()
		{
			if (m_SelectionChangedDelegate != null)
			{
				m_SelectionChangedDelegate();
				return ;
			}
		}

        /// <summary>
        /// The constructor is internal, so only code in this assembly can create the helper. It
        /// starts with the cookie at 0 and every delegate null, so every method does nothing until
        /// the owner assigns handlers.
        /// </summary>
        internal _IMpsViewerEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ZoneAddedDelegate = null;
			this.m_ZoneDeletedDelegate = null;
			this.m_ZoneMovedDelegate = null;
			this.m_ZoneResizedDelegate = null;
			this.m_ZoneSelectionChangedDelegate = null;
			this.m_MouseDownDelegate = null;
			this.m_MouseMoveDelegate = null;
			this.m_MouseUpDelegate = null;
			this.m_ZoomChangedDelegate = null;
			this.m_KeyDownDelegate = null;
			this.m_KeyPressDelegate = null;
			this.m_KeyUpDelegate = null;
			this.m_OffsetChangedDelegate = null;
			this.m_MouseDoubleClickDelegate = null;
			this.m_MouseLeaveDelegate = null;
			this.m_MouseHoverDelegate = null;
			this.m_MouseEnterDelegate = null;
			this.m_ZoneDeleted2Delegate = null;
			this.m_AnnotationAddedDelegate = null;
			this.m_AnnotationDeletedDelegate = null;
			this.m_AnnotationMovedDelegate = null;
			this.m_AnnotationSelectionChangedDelegate = null;
			this.m_AnnotationDeleted2Delegate = null;
			this.m_AnnotationOpenedDelegate = null;
			this.m_SelectedZonesMovedDelegate = null;
			this.m_SelectionChangedDelegate = null;
		}

    }
}
