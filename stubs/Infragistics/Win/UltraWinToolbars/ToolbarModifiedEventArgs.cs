// Stand-in for Infragistics.Win.UltraWinToolbars.ToolbarModifiedEventArgs: the toolbar that the user changed.
using System;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolbarModifiedEventArgs : EventArgs
    {
        public ToolbarModifiedEventArgs(UltraToolbar toolbar)
        {
            Toolbar = toolbar;
        }

        public UltraToolbar Toolbar { get; }
    }
}
