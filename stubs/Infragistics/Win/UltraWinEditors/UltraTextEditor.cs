// Stand-in for Infragistics.Win.UltraWinEditors.UltraTextEditor: a text editor on the plain WinForms
// TextBox (Text, PasswordChar, Enabled are the TextBox's own).
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
