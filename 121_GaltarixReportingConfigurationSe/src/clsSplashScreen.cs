/*
 * Keeps at most one SplashScreen form alive at a time through a static field. ShowSplashScreen
 * creates and shows a form only when none is held. CloseSplashScreen closes the held form and
 * clears the field, so a later Show call builds a fresh one.
 */
using System.Windows.Forms;

using Galtarix.Reporting.Configuration.Server;

namespace Galtarix.Reporting.Configuration.Server
{
    public static class clsSplashScreen
    {
        private static SplashScreen splashForm = null;

        public static void ShowSplashScreen()
        {
            if (clsSplashScreen.splashForm == null)
            {
                clsSplashScreen.splashForm = new SplashScreen();

                clsSplashScreen.splashForm.ShowSplashScreen();
            }
        }

        public static void CloseSplashScreen()
        {
            if (clsSplashScreen.splashForm != null)
            {
                clsSplashScreen.splashForm.CloseSplashScreen();

                clsSplashScreen.splashForm = null;
            }
        }
    }
}
