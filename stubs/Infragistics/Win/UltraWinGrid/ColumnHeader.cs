// Stand-in for Infragistics.Win.UltraWinGrid.ColumnHeader: the header of a grid column: its caption
// (the column's key unless set), tooltip and place among the shown columns.

namespace Infragistics.Win.UltraWinGrid
{
    public class ColumnHeader
    {
        private readonly UltraGridColumn column;
        private string caption;
        private string toolTipText;
        private int visiblePosition;

        internal ColumnHeader(UltraGridColumn column)
        {
            this.column = column;
        }

        public UltraGridColumn Column
        {
            get { return column; }
        }

        public Appearance Appearance { get; set; } = new Appearance();

        public string Caption
        {
            get { return caption ?? column.Key; }
            set { caption = value; column.OnChanged(false); }
        }

        public string ToolTipText
        {
            get { return toolTipText; }
            set { toolTipText = value; column.OnChanged(false); }
        }

        public int VisiblePosition
        {
            get { return visiblePosition; }
            set { visiblePosition = value; column.OnChanged(true); }
        }
    }
}
