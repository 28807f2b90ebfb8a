// Stand-in for DevExpress.XtraEditors.XtraForm: a form drawn in the application's skin.
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    public class XtraForm : Form
    {
    }
}
