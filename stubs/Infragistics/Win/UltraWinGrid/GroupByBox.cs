// Stand-in for Infragistics.Win.UltraWinGrid.GroupByBox: the area above a grid where columns are dragged to group
// rows; none is shown here, Hidden is kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public class GroupByBox
    {
        public bool Hidden { get; set; }

        public string Prompt { get; set; }

        public Appearance Appearance { get; set; } = new Appearance();

        public Appearance BandLabelAppearance { get; set; } = new Appearance();

        public Appearance PromptAppearance { get; set; } = new Appearance();

        public UIElementBorderStyle BorderStyle { get; set; }
    }
}
