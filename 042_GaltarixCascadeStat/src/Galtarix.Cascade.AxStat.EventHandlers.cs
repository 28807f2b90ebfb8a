/*
 * Declares three handler delegate signatures for mouse-over, click and double-click on a box, each
 * receiving the sender and a matching event object.
 */
using System.Windows.Forms;

namespace Galtarix.Cascade.Stat
{
    public delegate void _ICscErrorMatrixEvents_MouseOverBoxEventHandler(object sender,
        _ICscErrorMatrixEvents_MouseOverBoxEvent e);

    public delegate void _ICscErrorMatrixEvents_BoxClickedEventHandler(object sender, _ICscErrorMatrixEvents_BoxClickedEvent e);

    public delegate void _ICscErrorMatrixEvents_BoxDblClickedEventHandler(object sender, _ICscErrorMatrixEvents_BoxDblClickedEvent e);
}
