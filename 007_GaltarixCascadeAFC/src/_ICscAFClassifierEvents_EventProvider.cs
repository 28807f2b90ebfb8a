/*
 * Connects to a COM object's events: the constructor keeps the source only weakly as a connection
 * point container, and Init looks up the connection point for the event interface and starts an
 * empty list of sink helpers.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;

namespace Galtarix.Cascade.AFC
{
    internal sealed partial class _ICscAFClassifierEvents_EventProvider : _ICscAFClassifierEvents_Event, IDisposable
    {
        /// <summary>
        /// Held weakly so this provider does not keep the COM source alive.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint pConnectionPoint = null;
            Guid tmpGuid = new System.Guid(0x4D8D9729, (short)0x0A02, 0x4E4D, new byte[] { 0x92, 0x2A, 0x3A, 0x66, 0x78, 0xC8, 0x72, 0x19 });
            ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref tmpGuid, out pConnectionPoint);
            m_ConnectionPoint = (IConnectionPoint)pConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public _ICscAFClassifierEvents_EventProvider(Object obj)
        {
            m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)obj);
        }

        public void Dispose()
        {
            // Invoking Finalize through reflection dispatches virtually, so the most-derived
            // Finalize override runs now; SuppressFinalize then keeps the collector from running
            // it again.
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
}
