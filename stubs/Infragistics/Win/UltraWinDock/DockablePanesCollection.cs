// Stand-in for Infragistics.Win.UltraWinDock.DockablePanesCollection: the panes of a dock area, in order; each added
// pane knows the dock area that holds it.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinDock
{
    public class DockablePanesCollection : List<DockablePaneBase>
    {
        private readonly DockAreaPane owner;

        internal DockablePanesCollection(DockAreaPane owner)
        {
            this.owner = owner;
        }

        public new void Add(DockablePaneBase pane)
        {
            pane.DockAreaPane = owner;
            base.Add(pane);
        }

        public new void AddRange(IEnumerable<DockablePaneBase> panes)
        {
            foreach (DockablePaneBase pane in panes) Add(pane);
        }
    }
}
