using System;
using System.Threading;
using System.Windows.Threading;
using Galtarix.ProjectBuilder.Core.ViewModels.Base;

namespace Galtarix.ProjectBuilder.Core.Classes.ExtensionMethods
{
    /// <summary>
    /// Execute queues the action and returns before it runs.
    /// </summary>
    public static class ViewModels
    {
        /// <summary>
        /// Invokes an action asynchronously on the given Dispatcher
        /// </summary>
        /// <param name="dsp">Dispatcher that is to invoke the action</param>
        /// <param name="action">Action that is to be invoked by the Dispatcher</param>
        public static void Execute(Dispatcher dsp, Action action)
        {
            // Don't need to pass any 'state' object, so just passing null.
            dsp.BeginInvoke(DispatcherPriority.Normal, new DispatcherOperationCallback(delegate { action(); return null; }), null);
        }

        /// <summary>
        /// Works similarly to 'Task.Delay' from .NET 4.5
        /// </summary>
        /// <param name="vm">Reference to a current ViewModel object</param>
        /// <param name="milliseconds">Miliseconds to wait before operation execution</param>
        /// <param name="action">Action that is to be invoked by Dispatcher of this ViewModel object</param>
        public static void Delay(this ViewModelBase vm, Action action, int milliseconds)
        {
            Delay(vm.Dispatcher, action, milliseconds);
        }

        /// <summary>
        /// Works similarly to 'Task.Delay' from .NET 4.5
        /// </summary>
        /// <param name="dispatcher">Dispatcher that is to invoke the action</param>
        /// <param name="milliseconds">Miliseconds to wait before operation execution</param>
        /// <param name="action">Action that is to be invoked by the Dispatcher</param>
        public static void Delay(Dispatcher dispatcher, Action action, int milliseconds)
        {
            // Held in an array so the callback, which is created first, can reach and dispose the
            // timer.
            Timer[] timer = new Timer[1];
            TimerCallback timerProc = delegate(object param0)
            {
                // Timer callbacks run on a thread-pool thread, so the action goes through the
                // dispatcher.
                Execute(dispatcher, action);
                // Still null if a zero delay fires before the assignment below completes.
                if (null != timer[0]) timer[0].Dispose();
            };
            // An infinite period makes the timer fire only once.
            timer[0] = new Timer(timerProc, null, milliseconds, Timeout.Infinite);
        }
    }
}
