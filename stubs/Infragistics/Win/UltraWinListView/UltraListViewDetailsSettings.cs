// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewDetailsSettings: how an UltraListView's details view
// shows its columns. Moving, sizing and sorting by the user and the header style are kept as set; the columns fill
// the list where AutoFitColumns says so; check boxes show where CheckBoxStyle says so.
namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewDetailsSettings
    {
        private readonly UltraListView listView;
        private AutoFitColumns autoFitColumns;

        internal UltraListViewDetailsSettings(UltraListView listView)
        {
            this.listView = listView;
        }

        public bool AllowColumnMoving { get; set; }

        public bool AllowColumnSizing { get; set; }

        public bool AllowColumnSorting { get; set; }

        public HeaderStyle ColumnHeaderStyle { get; set; }

        public AutoFitColumns AutoFitColumns
        {
            get { return autoFitColumns; }
            set { autoFitColumns = value; listView.FitColumns(); }
        }

        public bool FullRowSelect
        {
            get { return listView.FullRowSelect; }
            set { listView.FullRowSelect = value; }
        }

        /// <summary>Check boxes show before the items when the style is CheckBox.</summary>
        public CheckBoxStyle CheckBoxStyle
        {
            get { return listView.CheckBoxes ? CheckBoxStyle.CheckBox : CheckBoxStyle.None; }
            set { listView.CheckBoxes = value != CheckBoxStyle.None; }
        }
    }
}
