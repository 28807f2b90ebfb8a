/*
 * Bridges the COM connection-point event OnImportDatabase to .NET delegates. The provider holds
 * the source only through a weak reference and finds its connection point when the first handler
 * is added. Each handler gets its own advised sink, which keeps the cookie needed to unadvise and
 * forwards calls to the delegate. Removing the last handler releases the connection point, so a
 * later add looks it up again.
 */
using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.AddrEvaluator {
    // Helper class containing Sink helper functions.
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _ICscAddressEvaluatorEvents_SinkHelper : _ICscAddressEvaluatorEvents {
        /// <summary>
        /// Cookie returned by Advise for this sink; remove_OnImportDatabase passes it to Unadvise.
        /// </summary>
        public int m_dwCookie;

        public _ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler m_OnImportDatabaseDelegate;

        /// <summary>
        /// Passes both arguments straight to the delegate, so the handler's write to pCancel
        /// reaches the COM caller; with no delegate, pCancel comes back unchanged.
        /// </summary>
        public void OnImportDatabase(int LineIndex, ref Boolean pCancel) {
            if (m_OnImportDatabaseDelegate != null) {
                m_OnImportDatabaseDelegate(LineIndex, ref pCancel);
                return;
            }
        }

        internal _ICscAddressEvaluatorEvents_SinkHelper() {
            m_dwCookie = 0;
            m_OnImportDatabaseDelegate = null;
        }
    } // class _ICscAddressEvaluatorEvents_SinkHelper

    // Helper class containing Connection Point Container helper functions.
    internal sealed partial class _ICscAddressEvaluatorEvents_EventProvider : _ICscAddressEvaluatorEvents_Event, IDisposable {
        // Connection point container for outgoing interfaces.
        private System.WeakReference m_wkConnectionPointContainer;

        // Connection point for the _ICscAddressEvaluatorEvents outgoing interface.
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        // Array of Connection Sink helpers.
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// If the weakly held container has been collected, Target is null, the call throws and
        /// m_ConnectionPoint stays null.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp = null;
            Guid g = new Guid(new byte[] {
                0x6B, 0xFA, 0x7E, 0x8A,
                0xB6, 0x55, 0x54, 0x4F,
                0xA8, 0x03, 0x9B, 0xF2, 0x4B, 0x82,
                0xBB, 0x6C });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref g, out tmp);
            m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)tmp;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call advises a new sink even for a delegate already added, so adding one handler
        /// twice makes it fire twice and needs two removes.
        /// </summary>
        public void add_OnImportDatabase(_ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler value) {
            lock (this) {
                if (m_ConnectionPoint == null)
                    Init();
                _ICscAddressEvaluatorEvents_SinkHelper sinkHelper = new _ICscAddressEvaluatorEvents_SinkHelper();
                int dwCookie;
                m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                sinkHelper.m_dwCookie = dwCookie;
                sinkHelper.m_OnImportDatabaseDelegate = value;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
        }

        /// <summary>
        /// Unadvises only the first sink whose delegate equals value. count is read before
        /// RemoveAt, so count == 1 means this was the only sink. For example, with two handlers the
        /// first removal keeps the connection point, and the second releases it and clears both
        /// fields.
        /// </summary>
        public void remove_OnImportDatabase(_ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler value) {
            lock(this) {
                if (m_ConnectionPoint == null || m_aEventSinkHelpers == null) {
                    return;
                }
                int count = m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++) {
                    _ICscAddressEvaluatorEvents_SinkHelper s = (_ICscAddressEvaluatorEvents_SinkHelper)m_aEventSinkHelpers[i];
                    if (s.m_OnImportDatabaseDelegate != null && s.m_OnImportDatabaseDelegate.Equals(value)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(s.m_dwCookie);
                        if (count == 1) {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        public _ICscAddressEvaluatorEvents_EventProvider(Object pointContainer) {
            // Held weakly (trackResurrection false), so the provider does not keep the COM source
            // alive.
            m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pointContainer, false);
        }

        public void Dispose() {
            // Reflection dispatches to this instance's Finalize override if one exists;
            // SuppressFinalize then stops the collector from running it again.
            typeof(object).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    } // class _ICscAddressEvaluatorEvents_EventProvider
} // namespace
