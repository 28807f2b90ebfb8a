/*
 * Bridges the _IMpsPageRecognizerEventsFR callback interface to delegates. Each callback method
 * forwards its arguments to one public delegate field if that field is non-null and otherwise
 * returns without effect. Ref parameters pass straight through, so values a handler assigns reach
 * whatever invoked the callback.
 */
namespace Galtarix.Memphis.FR {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// These attributes expose only the implemented event interface to COM and mark the type hidden
    /// in a type library.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IMpsPageRecognizerEventsFR_SinkHelper : _IMpsPageRecognizerEventsFR {
        
        public _IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler m_OnStartPageProcessingDelegate;
        
        public _IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler m_OnEndPageProcessingDelegate;
        
        public _IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler m_OnReportRecognizedRectDelegate;
        
        public _IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler m_OnReportPercentageDelegate;
        
        public _IMpsPageRecognizerEventsFR_OnRotateEventHandler m_OnRotateDelegate;
        
        /// <summary>
        /// Initialised to zero and otherwise untouched inside this class.
        /// </summary>
        public int m_dwCookie;
        
        public void OnStartPageProcessing(int pageNumber, int pageCount, ref bool cancel) {
            if ((this.m_OnStartPageProcessingDelegate != null)) {
                this.m_OnStartPageProcessingDelegate(pageNumber, pageCount, ref cancel);
                return;
            }
        }
        
        public void OnEndPageProcessing(int pageNumber, int pageCount, ref bool cancel) {
            if ((this.m_OnEndPageProcessingDelegate != null)) {
                this.m_OnEndPageProcessingDelegate(pageNumber, pageCount, ref cancel);
                return;
            }
        }
        
        public void OnReportRecognizedRect(int left, int top, int right, int bottom, int rectType, ref bool cancel) {
            if ((this.m_OnReportRecognizedRectDelegate != null)) {
                this.m_OnReportRecognizedRectDelegate(left, top, right, bottom, rectType, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// The percentage reaches the handler unchanged, because no range check is made here.
        /// </summary>
        public void OnReportPercentage(int percentage, ref bool cancel) {
            if ((this.m_OnReportPercentageDelegate != null)) {
                this.m_OnReportPercentageDelegate(percentage, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// OnRotate carries two ref flags, so a handler may change rotate as well as cancel. When
        /// no handler is attached, both keep the values the caller passed in.
        /// </summary>
        public void OnRotate(int pageNumber, MpsRotationType rotation, ref bool rotate, ref bool cancel) {
            if ((this.m_OnRotateDelegate != null)) {
                this.m_OnRotateDelegate(pageNumber, rotation, ref rotate, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// Internal construction limits creation to this assembly. Every handler starts out null,
        /// so all five callbacks are no-ops until their fields are assigned.
        /// </summary>
        internal _IMpsPageRecognizerEventsFR_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnStartPageProcessingDelegate = null;
            this.m_OnEndPageProcessingDelegate = null;
            this.m_OnReportRecognizedRectDelegate = null;
            this.m_OnReportPercentageDelegate = null;
            this.m_OnRotateDelegate = null;
        }
    }
}
