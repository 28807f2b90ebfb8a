// Stand-in for DevExpress.XtraTreeList.TreeListOptionsView: what a tree list draws.

namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsView
    {
        public TreeListOptionsView()
        {
            ShowButtons = true;
            ShowRoot = true;
            ShowHorzLines = true;
            ShowVertLines = true;
            ShowIndicator = true;
        }

        public bool ShowButtons { get; set; }

        public bool ShowRoot { get; set; }

        public bool ShowHorzLines { get; set; }

        public bool ShowVertLines { get; set; }

        public bool ShowIndicator { get; set; }
    }
}
