using System;
using System.Windows.Forms;

namespace Galtarix.QUANODOR.AdministrationUI
{
    static class Program
    {
        /// <summary>
        /// The administration window asks for a server as it opens.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new DlgConnectionToServer());
        }
    }
}
