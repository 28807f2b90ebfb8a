/*
 * Code-behind class for a WPF resource dictionary with an empty constructor.
 */
using System.Windows;

namespace Galtarix.Bootstrapper.Ux
{
    public partial class RootView : ResourceDictionary
    {
        public RootView()
        {
        }
    }
}
