// Stand-in for DevExpress.XtraEditors.PanelControl: a bordered panel.
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    public class PanelControl : Panel, ISupportInitialize
    {
        public PanelControl()
        {
            // This is the WinForms FixedSingle border, while DevExpress PanelControl draws a
            // skinned border chosen through its BorderStyles property.
            BorderStyle = BorderStyle.FixedSingle;
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
