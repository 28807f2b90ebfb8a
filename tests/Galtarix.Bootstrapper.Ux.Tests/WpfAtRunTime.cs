using System;
using System.Reflection;

namespace Galtarix.Bootstrapper.Ux.Tests
{
    /// <summary>
    /// Mono has no WPF: the UX's classes name WPF's windows and message box (PresentationFramework), so loading them
    /// needs those types. The test assembly answers for PresentationFramework with the plain ones below; no window
    /// opens on the silent path.
    /// </summary>
    internal static class WpfAtRunTime
    {
        [System.Runtime.CompilerServices.ModuleInitializer]
        internal static void Use()
        {
            AppDomain.CurrentDomain.AssemblyResolve += (sender, e) =>
                new AssemblyName(e.Name).Name == "PresentationFramework" ? typeof(WpfAtRunTime).Assembly : null;
        }
    }
}

namespace System.Windows
{
    public class Window
    {
    }

    public enum MessageBoxResult
    {
        None = 0,
        OK = 1,
    }

    public static class MessageBox
    {
        public static MessageBoxResult Show(string messageBoxText, string caption)
        {
            throw new InvalidOperationException(caption + ": " + messageBoxText);
        }
    }
}
