/*
 * Keeps one process-wide stack of EventHandler callbacks and runs them when the current AppDomain
 * unloads or the process exits. The static constructor creates the shared lock and the single
 * instance, and the private constructor subscribes SingletonDomainUnload to both DomainUnload and
 * ProcessExit. AddHandler pushes a handler under the lock, and SingletonDomainUnload takes the
 * same lock and calls each stored handler with the event's sender and arguments. Because the store
 * is a Stack, handlers run newest first.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Security;

namespace CrtImplementationDetails
{
    class ModuleUninitializer : System.Collections.Stack
    {
        static readonly object @lock;
        internal static ModuleUninitializer _ModuleUninitializer;

        [SecurityCritical]
        static ModuleUninitializer()
        {
            @lock = new object();
            _ModuleUninitializer = new ModuleUninitializer();
        }

        [SecuritySafeCritical]
        private ModuleUninitializer()
        {
            var method = new EventHandler(SingletonDomainUnload);
            AppDomain.CurrentDomain.DomainUnload += method;
            AppDomain.CurrentDomain.ProcessExit += method;
        }

        [SecurityCritical]
        [PrePrepareMethod]
        private void SingletonDomainUnload(Object source, EventArgs arguments)
        {
            bool lockTaken = false;
            RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
                // The ref flag is set only once the monitor is actually held, so the finally block
                // releases the lock only when it was taken.
                System.Threading.Monitor.Enter(@lock, ref lockTaken);
                var enumerator = GetEnumerator();
                while(enumerator.MoveNext())
                {
                    ((System.EventHandler)enumerator.Current)(source, arguments);
                }
            }
            finally
            {
                if(lockTaken)
                {
                    System.Threading.Monitor.Exit(@lock);
                }
            }
        }

        [SecuritySafeCritical]
        internal void AddHandler(System.EventHandler handler)
        {
            bool lockTaken = false;
            RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
                System.Threading.Monitor.Enter(@lock, ref lockTaken);
                // The handler is prepared for constrained execution before it is stored.
                RuntimeHelpers.PrepareDelegate(handler);
                Push(handler);
            }
            finally
            {
                if(lockTaken)
                {
                    System.Threading.Monitor.Exit(@lock);
                }
            }
        }
    }
}
