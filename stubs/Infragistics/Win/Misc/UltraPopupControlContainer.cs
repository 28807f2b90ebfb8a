// Stand-in for Infragistics.Win.Misc.UltraPopupControlContainer: shows a control as a popup; the control is kept as set.
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraPopupControlContainer : Component
    {
        public UltraPopupControlContainer()
        {
        }

        public UltraPopupControlContainer(IContainer container) : this()
        {
            container.Add(this);
        }

        public Control PopupControl { get; set; }
    }
}
