// Stand-in for Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs: the layout of the grid, as a data source was bound to it, for the caller to add, hide and set up columns.
using System;

namespace Infragistics.Win.UltraWinGrid
{
    public class InitializeLayoutEventArgs : EventArgs
    {
        public InitializeLayoutEventArgs(UltraGridLayout layout)
        {
            Layout = layout;
        }

        public UltraGridLayout Layout { get; }
    }
}
