// Stand-in for Infragistics.Win.Layout.GridBagConstraint: where a control stands in a grid bag layout panel.
namespace Infragistics.Win.Layout
{
    public class GridBagConstraint
    {
        public FillType Fill { get; set; }
        public int OriginX { get; set; }
        public int OriginY { get; set; }
    }
}
