// Stand-in for Infragistics.Win.Misc.UltraExpandableGroupBox: a captioned frame (the plain WinForms
// GroupBox) around one UltraExpandableGroupBoxPanel; it stays expanded, at its ExpandedSize.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraExpandableGroupBox : GroupBox, ISupportInitialize
    {
        public GroupBoxViewStyle ViewStyle { get; set; }

        public Size ExpandedSize
        {
            get { return Size; }
            set { Size = value; }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
