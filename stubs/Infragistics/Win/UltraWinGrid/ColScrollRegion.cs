// Stand-in for Infragistics.Win.UltraWinGrid.ColScrollRegion: a horizontally scrolled area of the
// grid, starting at Position; the grid here scrolls as one area.

namespace Infragistics.Win.UltraWinGrid
{
    public class ColScrollRegion
    {
        public ColScrollRegion(int position)
        {
            Position = position;
        }

        public int Position { get; }
    }
}
