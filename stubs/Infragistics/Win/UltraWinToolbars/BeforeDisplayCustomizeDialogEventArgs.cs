// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs: setting Cancel keeps the
// customize dialog from showing.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinToolbars
{
    public class BeforeDisplayCustomizeDialogEventArgs : CancelEventArgs
    {
        /// <summary>The customize dialog about to show.</summary>
        public System.Windows.Forms.Form CustomizerForm { get; set; }
    }
}
