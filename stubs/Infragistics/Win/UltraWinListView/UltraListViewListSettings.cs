// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewListSettings: how the list view shows its items in
// list view; the size and the list of the items' images are kept as set.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewListSettings
    {
        public Size ImageSize { get; set; }

        public ImageList ImageList { get; set; }

        public bool MultiColumn { get; set; }
    }
}
