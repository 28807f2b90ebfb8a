// Stand-in for DevExpress.XtraBars.Ribbon.RibbonPageCategory: contextual pages that the ribbon shows
// only while the category is visible.
using System;
using System.ComponentModel;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageCategory : Component
    {
        private bool visible = true;

        public RibbonPageCategory()
        {
            Pages = new RibbonPageCollection();
            // Only Pages.AddRange sets Category on the pages, so after Add it stays null here,
            // while DevExpress sets it for any page added.
            Pages.Changed += (sender, e) =>
            {
                foreach (RibbonPage page in Pages)
                {
                    page.Category = this;
                }
                OnChanged();
            };
        }

        public string Text { get; set; }

        public string Name { get; set; }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; OnChanged(); }
        }

        public RibbonPageCollection Pages { get; private set; }

        internal event EventHandler Changed;

        private void OnChanged()
        {
            if (Changed != null)
            {
                Changed(this, EventArgs.Empty);
            }
        }
    }
}
