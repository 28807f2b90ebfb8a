/*
 * Form whose constructor only builds its designer-defined controls and adds no behavior of its
 * own.
 */
using System.Windows.Forms;

namespace Galtarix.QUANODOR.AdministrationUI
{
    public partial class CertificatePasswordDialog : Form
    {
        #region Ctor

        public CertificatePasswordDialog()
        {
            InitializeComponent();
        }

        #endregion
    }
}
