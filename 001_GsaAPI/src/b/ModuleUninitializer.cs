using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Threading;
using System.Security;

namespace b
{
    /// <summary>
    /// Stack of cleanup handlers that run once when the application domain unloads or the process
    /// exits; last added runs first.
    /// </summary>
    internal class ModuleUninitializer : Stack
    {
        private static object @lock;

        internal static ModuleUninitializer _ModuleUninitializer;

        [SecuritySafeCritical]
        internal void AddHandler(EventHandler handler)
        {
            bool lockTaken = false;

            // Constrained region so the lock is released in the finally even under asynchronous
            // exceptions.
            RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
                RuntimeHelpers.PrepareConstrainedRegions();
                // Enter with a lockTaken flag so the finally releases the lock only if it was
                // actually acquired.
                Monitor.Enter(@lock, ref lockTaken);

                // Prepares the handler ahead of time so it can run inside the constrained unload
                // region.
                RuntimeHelpers.PrepareDelegate(handler);
                Push(handler);
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(@lock);
                }
            }
        }

        /// <summary>
        /// Lock object must exist before the singleton, since its constructor subscribes to events
        /// that take the lock.
        /// </summary>
        [SecurityCritical]
        static ModuleUninitializer()
        {
            @lock = new object();
            _ModuleUninitializer = new ModuleUninitializer();
        }

        [SecuritySafeCritical]
        private ModuleUninitializer()
        {
            // One delegate covers both events; if both fire, every handler runs twice.
            var handler = new EventHandler(this.SingletonDomainUnload);

            var currentDomain = AppDomain.CurrentDomain;
            currentDomain.DomainUnload += handler;
            currentDomain.ProcessExit += handler;
        }

        [PrePrepareMethod]
        [SecurityCritical]
        private void SingletonDomainUnload(object source, EventArgs arguments)
        {
            bool lockTaken = false;

            RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
                RuntimeHelpers.PrepareConstrainedRegions();
                Monitor.Enter(@lock, ref lockTaken);

                // Stack enumeration yields the most recently added handler first, so cleanup runs
                // in reverse order of registration.
                var enumerator = GetEnumerator();
                try
                {
                    // A handler that throws stops the loop, and the handlers after it do not run.
                    while (enumerator.MoveNext())
                    {
                        ((EventHandler)enumerator.Current).Invoke(source, arguments);
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(@lock);
                }
            }
        }
    }
}
