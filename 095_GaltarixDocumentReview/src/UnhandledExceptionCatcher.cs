using System;
using System.Diagnostics;
using System.Windows;
using System.Windows.Threading;

namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Static hook that forwards dispatcher exceptions to the host application. The host subscribes
    /// to the UnhandledException field.
    /// </summary>
    public static class UnhandledExceptionCatcher
    {
        public static UnhandledExceptionEventHandler UnhandledException;

        /// <summary>
        /// This function catches unhandled exceptions when the WPF DocumentReview is executed in a windows form environment.
        /// In that case the windows.application.run function does not catche unhandled exceptions so we need to catch the unhandled exceptions
        /// on our own and inform the application that uses the DocumentReview about theis exception.
        /// </summary>
        public static void CatchExceptions(object sender, DispatcherUnhandledExceptionEventArgs e)
        {
            // With a debugger attached the exception is left unhandled, so the debugger breaks on
            // it.
            if (Debugger.IsAttached)
                return;

            try
            {
                // Pass the unhandled exception to the application that uses the DocumentReview:
                if (UnhandledException != null)
                {
                    // The false flag tells subscribers the runtime is not terminating, because the
                    // exception is marked handled below.
                    var arguments = new UnhandledExceptionEventArgs(e.Exception, false);
                    UnhandledException(sender, arguments);
                }

                // this should always be set to true:
                e.Handled = true;
            }
            catch (Exception ex)
            {
                // A failure inside a subscriber is shown in a message box instead of being
                // rethrown, so no second unhandled exception comes from the handler itself.
                System.Windows.Forms.MessageBox.Show(string.Format(System.Globalization.CultureInfo.InvariantCulture, "Exception in UnhandledExceptionCatcher - Exception: {0}", ex.ToString()));
                e.Handled = true;
            }
        }
    }
}
