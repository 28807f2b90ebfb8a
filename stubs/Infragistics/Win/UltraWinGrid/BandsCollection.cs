// Stand-in for Infragistics.Win.UltraWinGrid.BandsCollection: the bands of a grid's layout; band 0
// holds the columns of the bound list's items.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class BandsCollection : IEnumerable<UltraGridBand>
    {
        private readonly UltraGridLayout layout;
        private readonly List<UltraGridBand> bands = new List<UltraGridBand>();

        internal BandsCollection(UltraGridLayout layout)
        {
            this.layout = layout;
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
