// Stand-in for Infragistics.Win.UltraWinGrid.ColScrollRegionsCollection: the column scroll regions
// the designer stored for a grid.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class ColScrollRegionsCollection
    {
        private readonly List<ColScrollRegion> regions = new List<ColScrollRegion>();

        public void Add(ColScrollRegion region)
        {
            regions.Add(region);
        }
    }
}
