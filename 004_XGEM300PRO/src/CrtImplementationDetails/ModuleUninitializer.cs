/*
 * Keeps one shared stack of EventHandler delegates and runs them when the current AppDomain
 * unloads or the process exits. The static constructor creates the lock, then the single instance,
 * whose constructor hooks both events to SingletonDomainUnload. AddHandler pushes under that lock,
 * and the unload handler walks the stack under the same lock. A serializable exception type is
 * also declared.
 */
using System;
using System.Collections;
using System.Security;
using System.Threading;
using System.Runtime.ConstrainedExecution;
using System.Runtime.Serialization;
using System.Runtime.CompilerServices;

namespace CrtImplementationDetails
{
    internal class ModuleUninitializer : Stack
    {
        /// <summary>
        /// Guards the stack in both AddHandler and SingletonDomainUnload.
        /// </summary>
        private static object @lock;

        internal static ModuleUninitializer _ModuleUninitializer;


        [SecuritySafeCritical]
        internal void AddHandler(System.EventHandler handler)
        {
            bool flag = false;
            RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
                RuntimeHelpers.PrepareConstrainedRegions();
                // flag turns true only once the lock is actually held, so the finally block never
                // exits a lock it did not take.
                Monitor.Enter(@lock, ref flag);
                // Prepares the handler in advance, before it is pushed.
                RuntimeHelpers.PrepareDelegate(handler);
                Push(handler);
            }
            finally
            {
                if (flag)
                {
                    Monitor.Exit(@lock);
                }
            }
        }


        [SecurityCritical]
        static ModuleUninitializer()
        {
            @lock = new object();
            _ModuleUninitializer = new ModuleUninitializer();
        }


        [SecuritySafeCritical]
        private ModuleUninitializer()
        {
            EventHandler unloadHandler = new EventHandler(SingletonDomainUnload);
            AppDomain.CurrentDomain.DomainUnload += unloadHandler;
            // Handlers are invoked and never popped, so each event that fires runs the whole
            // stack.
            AppDomain.CurrentDomain.ProcessExit += unloadHandler;
        }


        [PrePrepareMethod]
        [SecurityCritical]
        private void SingletonDomainUnload(object source, System.EventArgs arguments)
        {
            bool lockTaken = false;
            RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
                RuntimeHelpers.PrepareConstrainedRegions();
                Monitor.Enter(@lock, ref lockTaken);
                // Stack enumeration yields the last-pushed handler first; if a handler throws, the
                // ones after it do not run, and finally still releases the lock.
                foreach (System.EventHandler handler in this)
                {
                    handler(source, arguments);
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

namespace CrtImplementationDetails
{
    [Serializable]
    internal class OpenMPWithMultipleAppdomainsException : System.Exception
    {
        /// <summary>
        /// Serialization constructor, required for the [Serializable] type to be deserialized.
        /// </summary>
        protected OpenMPWithMultipleAppdomainsException(SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }


        public OpenMPWithMultipleAppdomainsException()
        {
        }
    }
}
