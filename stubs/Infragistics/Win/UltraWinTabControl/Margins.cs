// Stand-in for Infragistics.Win.Margins as a tab control's TabPageMargins: the room on each side; kept as set.

namespace Infragistics.Win.UltraWinTabControl
{
    public class Margins
    {
        public int Left { get; set; }

        public int Top { get; set; }

        public int Right { get; set; }

        public int Bottom { get; set; }
    }
}
