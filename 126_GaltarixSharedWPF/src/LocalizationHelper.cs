using System;
using System.Globalization;
using System.Threading;

namespace Galtarix.Shared.WPF
{
    public static class LocalizationHelper
    {
        /// <summary>
        /// Runs a view's InitializeComponent under the invariant UI culture, so that its BAML is
        /// loaded from the assembly itself and not from a localized satellite assembly.
        /// </summary>
        public static void SuppressBamlLocalization(Action initializeComponent)
        {
            var uiCulture = Thread.CurrentThread.CurrentUICulture;
            Thread.CurrentThread.CurrentUICulture = CultureInfo.InvariantCulture;
            try
            {
                initializeComponent();
            }
            finally
            {
                Thread.CurrentThread.CurrentUICulture = uiCulture;
            }
        }
    }
}
