// Stand-in for Infragistics.Win.ControlUIElementBase: the outermost drawn part of a control, which
// knows the control.
using System.Windows.Forms;

namespace Infragistics.Win
{
    public class ControlUIElementBase : UIElement
    {
        public ControlUIElementBase(Control control) : base(null, control.ClientRectangle)
        {
            Control = control;
        }

        public Control Control { get; }
    }
}
