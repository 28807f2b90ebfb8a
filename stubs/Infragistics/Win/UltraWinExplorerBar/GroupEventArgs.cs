// Stand-in for Infragistics.Win.UltraWinExplorerBar.GroupEventArgs and its handler: the group an event is about.
using System;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class GroupEventArgs : EventArgs
    {
        public GroupEventArgs(UltraExplorerBarGroup group)
        {
            Group = group;
        }

        public UltraExplorerBarGroup Group { get; }
    }
}
