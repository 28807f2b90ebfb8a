// Stand-in for the content padding of Infragistics.Win.Misc.UltraGroupBox: the space on each side; kept as set.

namespace Infragistics.Win.Misc
{
    public class GroupBoxContentPadding
    {
        public int Left { get; set; }

        public int Top { get; set; }

        public int Right { get; set; }

        public int Bottom { get; set; }
    }
}
