// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonEventArgs: the editor button that was clicked.
using System;

namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButtonEventArgs : EventArgs
    {
        public EditorButtonEventArgs(EditorButtonBase button)
        {
            Button = button;
        }

        public EditorButtonBase Button { get; }
    }
}
