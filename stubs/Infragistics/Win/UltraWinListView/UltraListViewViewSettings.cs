// Stand-in for the view settings of Infragistics.Win.UltraWinListView.UltraListView (details and list views): check
// boxes show when CheckBoxStyle is CheckBox; the other settings are kept as set.
namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewViewSettings
    {
        private readonly UltraListView listView;
        private CheckBoxStyle checkBoxStyle;

        internal UltraListViewViewSettings(UltraListView listView)
        {
            this.listView = listView;
        }

        public CheckBoxStyle CheckBoxStyle
        {
            get { return checkBoxStyle; }
            set
            {
                checkBoxStyle = value;
                listView.CheckBoxes = value != CheckBoxStyle.None;
            }
        }

        public bool MultiColumn { get; set; }

        public System.Drawing.Size ImageSize { get; set; }

        public System.Windows.Forms.ImageList ImageList { get; set; }
    }
}
