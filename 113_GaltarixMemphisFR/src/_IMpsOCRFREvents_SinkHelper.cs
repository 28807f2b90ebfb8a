/*
 * Receives callbacks through the _IMpsOCRFREvents interface and forwards each one to a matching
 * public delegate field. Each callback method checks its own field and, when it is set, calls it
 * with the same arguments. Ref flags pass straight through, so a handler can write values back to
 * whatever invoked the callback. When a field is null, the call does nothing and ref values stay
 * as received. Because the fields are public, any code holding the instance can attach or swap
 * handlers.
 */
namespace Galtarix.Memphis.FR {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// With ClassInterfaceType.None, COM clients see only the implemented event interface and no
    /// generated class interface. FHidden marks the type as hidden in a type library.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IMpsOCRFREvents_SinkHelper : _IMpsOCRFREvents {
        
        /// <summary>
        /// Each delegate field serves exactly one callback method. Assigning a field replaces its
        /// handler outright, while combining delegates into it makes every combined handler run in
        /// order.
        /// </summary>
        public _IMpsOCRFREvents_ReportRecognizedRectEventHandler m_ReportRecognizedRectDelegate;
        
        public _IMpsOCRFREvents_ReportPercentageEventHandler m_ReportPercentageDelegate;
        
        public _IMpsOCRFREvents_ReportRecognizerTipEventHandler m_ReportRecognizerTipDelegate;
        
        public _IMpsOCRFREvents_StartPageProcessingEventHandler m_StartPageProcessingDelegate;
        
        public _IMpsOCRFREvents_EndPageProcessingEventHandler m_EndPageProcessingDelegate;
        
        public _IMpsOCRFREvents_TransformationMadeEventHandler m_TransformationMadeDelegate;
        
        public _IMpsOCRFREvents_OnProgressEventHandler m_OnProgressDelegate;
        
        public _IMpsOCRFREvents_OnWarningEventHandler m_OnWarningDelegate;
        
        public _IMpsOCRFREvents_OnPageProcessedEventHandler m_OnPageProcessedDelegate;
        
        /// <summary>
        /// Set to zero at construction and never read or changed by this class, so any value in it
        /// comes from outside code.
        /// </summary>
        public int m_dwCookie;
        
        public void ReportRecognizedRect(int left, int top, int right, int bottom, int rectType, ref bool cancel) {
            // This null check lets a callback with no subscriber return silently instead of
            // throwing NullReferenceException.
            if ((this.m_ReportRecognizedRectDelegate != null)) {
                // Because cancel is passed by ref, a handler that sets it changes the caller's
                // variable. With several combined handlers, each one sees the value left by the
                // handler before it.
                this.m_ReportRecognizedRectDelegate(left, top, right, bottom, rectType, ref cancel);
                return;
            }
        }
        
        public void ReportPercentage(int percentage, ref bool cancel) {
            if ((this.m_ReportPercentageDelegate != null)) {
                this.m_ReportPercentageDelegate(percentage, ref cancel);
                return;
            }
        }
        
        public void ReportRecognizerTip(string tip, ref bool cancel) {
            if ((this.m_ReportRecognizerTipDelegate != null)) {
                this.m_ReportRecognizerTipDelegate(tip, ref cancel);
                return;
            }
        }
        
        public void StartPageProcessing(int pageNumber, int pageCount, ref bool cancel) {
            if ((this.m_StartPageProcessingDelegate != null)) {
                this.m_StartPageProcessingDelegate(pageNumber, pageCount, ref cancel);
                return;
            }
        }
        
        public void EndPageProcessing(int pageNumber, int pageCount, ref bool cancel) {
            if ((this.m_EndPageProcessingDelegate != null)) {
                this.m_EndPageProcessingDelegate(pageNumber, pageCount, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// Unlike most callbacks here, this one has no ref flag, so a handler can only observe the
        /// rotation, mirrored and inverted values.
        /// </summary>
        public void TransformationMade(MpsFRRotationType rotation, bool mirrored, bool inverted) {
            if ((this.m_TransformationMadeDelegate != null)) {
                this.m_TransformationMadeDelegate(rotation, mirrored, inverted);
                return;
            }
        }
        
        /// <summary>
        /// The sender argument is forwarded as received, and nothing here checks it for null.
        /// </summary>
        public void OnProgress(object sender, int percentage, ref bool cancel) {
            if ((this.m_OnProgressDelegate != null)) {
                this.m_OnProgressDelegate(sender, percentage, ref cancel);
                return;
            }
        }
        
        public void OnWarning(object sender, string warning, ref bool cancel) {
            if ((this.m_OnWarningDelegate != null)) {
                this.m_OnWarningDelegate(sender, warning, ref cancel);
                return;
            }
        }
        
        public void OnPageProcessed(object sender, int pageIndex, MpsPageProcessingStageEnum stage) {
            if ((this.m_OnPageProcessedDelegate != null)) {
                this.m_OnPageProcessedDelegate(sender, pageIndex, stage);
                return;
            }
        }
        
        /// <summary>
        /// The constructor is internal, so only code in the same assembly can create the helper.
        /// The explicit null and zero assignments match the defaults the runtime already gives
        /// fields.
        /// </summary>
        internal _IMpsOCRFREvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ReportRecognizedRectDelegate = null;
            this.m_ReportPercentageDelegate = null;
            this.m_ReportRecognizerTipDelegate = null;
            this.m_StartPageProcessingDelegate = null;
            this.m_EndPageProcessingDelegate = null;
            this.m_TransformationMadeDelegate = null;
            this.m_OnProgressDelegate = null;
            this.m_OnWarningDelegate = null;
            this.m_OnPageProcessedDelegate = null;
        }
    }
}
