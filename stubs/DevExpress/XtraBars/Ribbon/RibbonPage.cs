// Stand-in for DevExpress.XtraBars.Ribbon.RibbonPage: a tab of the ribbon with its groups. Hiding or
// renaming a page updates the ribbon's tabs.
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPage : Component
    {
        private bool visible = true;
        private string text;

        public RibbonPage()
        {
            Groups = new RibbonPageGroupCollection();
        }

        public string Text
        {
            get { return text; }
            set { text = value; OnChanged(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; OnChanged(); }
        }

        public string Name { get; set; }

        public string KeyTip { get; set; }

        public RibbonPageGroupCollection Groups { get; private set; }

        /// <summary>The category that shows the page; null for a default page.</summary>
        public RibbonPageCategory Category { get; internal set; }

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
