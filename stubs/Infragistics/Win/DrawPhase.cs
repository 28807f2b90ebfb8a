// Stand-in for Infragistics.Win.DrawPhase: the drawing steps of an element that a draw filter takes part in.

namespace Infragistics.Win
{
    [System.Flags]
    public enum DrawPhase
    {
        None = 0,
        AfterDrawElement = 1,
        BeforeDrawBackColor = 2,
        BeforeDrawBorders = 4
    }
}
