// Stand-in for Infragistics.Win.Margins: margins on the four sides, kept as set.
namespace Infragistics.Win
{
    public class Margins
    {
        public int Left { get; set; }
        public int Top { get; set; }
        public int Right { get; set; }
        public int Bottom { get; set; }
    }
}
