// Stand-in for Infragistics.Win.UltraWinGrid.ColumnHeader: the header of a grid column: its caption
// (the column's key unless set), tooltip and place among the shown columns.

namespace Infragistics.Win.UltraWinGrid
{
    public class ColumnHeader : HeaderBase
    {
        private readonly UltraGridColumn column;
        private string caption;
        private string toolTipText;
        private int visiblePosition;

        internal ColumnHeader(UltraGridColumn column)
        {
            this.column = column;
        }

        public override UltraGridColumn Column
        {
            get { return column; }
        }

        public new Appearance Appearance { get; set; } = new Appearance();

        public new string Caption
        {
            get { return caption ?? column.Key; }
            set { caption = value; column.OnChanged(false); }
        }

        public string ToolTipText
        {
            get { return toolTipText; }
            set { toolTipText = value; column.OnChanged(false); }
        }

        public new int VisiblePosition
        {
            get { return visiblePosition; }
            set { visiblePosition = value; column.OnChanged(true); }
        }

        /// <summary>Kept as set: the header is never disabled or fixed here.</summary>
        public bool Enabled { get; set; } = true;

        public bool Fixed { get; set; }
    }
}
