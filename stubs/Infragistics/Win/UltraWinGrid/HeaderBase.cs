// Stand-in for Infragistics.Win.UltraWinGrid.HeaderBase: the header of a band or column, its caption and height;
// kept as set.
namespace Infragistics.Win.UltraWinGrid
{
    public class HeaderBase
    {
        public string Caption { get; set; } = string.Empty;
        public int Height { get; set; } = 20;
        public Appearance Appearance { get; set; } = new Appearance();
        public int VisiblePosition { get; set; }

        /// <summary>The column of a column's header; a band's header has none.</summary>
        public virtual UltraGridColumn Column
        {
            get { return null; }
        }
    }
}
