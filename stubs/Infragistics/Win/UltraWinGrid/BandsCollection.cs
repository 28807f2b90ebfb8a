// Stand-in for Infragistics.Win.UltraWinGrid.BandsCollection: the bands of a grid's layout; band 0
// holds the columns of the bound list's items. A grid has its band 0 from the start, with no columns,
// until the designer adds its bands or a list is bound.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class BandsCollection : IEnumerable<UltraGridBand>
    {
        private readonly UltraGridLayout layout;
        private readonly List<UltraGridBand> bands = new List<UltraGridBand>();
        private readonly UltraGridBand startBand = new UltraGridBand(null, -1);

        internal BandsCollection(UltraGridLayout layout)
        {
            this.layout = layout;
            Reset(startBand);
        }

        public int Count
        {
            get { return bands.Count; }
        }

        public UltraGridBand this[int index]
        {
            get { return bands[index]; }
        }

        public void Add(UltraGridBand band)
        {
            // The designer's first band takes the place of the one the grid starts with.
            bands.Remove(startBand);
            band.Layout = layout;
            bands.Add(band);
            layout.Grid.RefreshView();
        }

        /// <summary>Makes the band the only one, as binding a list does.</summary>
        internal void Reset(UltraGridBand band)
        {
            bands.Clear();
            band.Layout = layout;
            bands.Add(band);
        }

        public IEnumerator<UltraGridBand> GetEnumerator()
        {
            return bands.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
