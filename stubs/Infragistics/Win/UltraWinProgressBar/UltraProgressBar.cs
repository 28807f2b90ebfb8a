// Stand-in for Infragistics.Win.UltraWinProgressBar.UltraProgressBar: the plain WinForms ProgressBar.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinProgressBar
{
    public class UltraProgressBar : ProgressBar
    {
    }
}
