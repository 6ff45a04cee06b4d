/*
 * Connects .NET delegates to two COM events, PreparaProgressoJustificativa and
 * IncrementaProgressoJustificativa, through a COM connection point. Each add_ call creates a new
 * sink helper, registers it with IConnectionPoint.Advise and keeps it in a list together with its
 * cookie. Each remove_ call finds the helper whose delegate equals the given handler, unregisters
 * it with Unadvise and drops it from the list. Init looks up the connection point lazily on the
 * first subscription, and the connection point is released again when the last helper goes. All of
 * this runs under a lock on the provider instance.
 */
namespace Ponto4DLL
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Threading;

    internal sealed partial class __Ponto4WebEnvioJustificativa_EventProvider : __Ponto4WebEnvioJustificativa_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor from the object passed in, and used by Init to look up the
        /// connection point; an argument that does not implement IConnectionPointContainer fails at
        /// the constructor's cast.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one helper per successful add call, for either event. It is null until the first
        /// add and null again after the last remove, and that null is how the remove methods tell
        /// that nothing is subscribed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until Init runs and null again once the last subscription is removed; the add
        /// methods test it to decide whether Init must run first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called only under the lock, from an add method, and only when no connection point is
        /// held. It also starts a fresh, empty helper list, so helpers from an earlier released
        /// connection are never mixed in.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppCP = null;
            // Interface ID of the outgoing event interface, built from its 16 raw bytes;
            // FindConnectionPoint looks the connection point up by this ID.
            Guid riid = new Guid(new byte[] { 0xd0, 0xa4, 0x18, 0x61, 0x91, 0x19, 0x87, 0x4d, 0x97, 0xc3, 0xe6, 0x27, 100, 0xfb, 0xe3, 0xf4 });
            // If the lookup throws, both fields stay as they were, so the current add fails and
            // the next add runs Init again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call makes its own sink and its own Advise registration, even for a handler that is
        /// already added, so a handler added twice gets two registrations and must be removed
        /// twice.
        /// </summary>
        public void add_PreparaProgressoJustificativa(__Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler handler)
        {
            __Ponto4WebEnvioJustificativa_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4WebEnvioJustificativa_SinkHelper();
                // Advise hands the sink to the COM source and returns the cookie that Unadvise
                // needs later. If it throws, the helper never joins the list and the finally block
                // still releases the lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The delegate is set only after Advise, so an event raised in between reaches a
                // helper whose delegate is still null.
                helper.m_PreparaProgressoJustificativaDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Unsubscribes the first helper in list order whose PreparaProgressoJustificativa delegate
        /// equals handler. A handler that was never added, or a call made when nothing is
        /// subscribed, changes nothing.
        /// </summary>
        public void remove_PreparaProgressoJustificativa(__Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        __Ponto4WebEnvioJustificativa_SinkHelper helper = (__Ponto4WebEnvioJustificativa_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_PreparaProgressoJustificativaDelegate != null) && helper.m_PreparaProgressoJustificativaDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count was read before RemoveAt, so this branch runs when the helper
                            // just removed was the last one for either event. Example: one handler
                            // per event gives count 2, so removing one of them keeps the
                            // connection.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        public void add_IncrementaProgressoJustificativa(__Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler handler)
        {
            __Ponto4WebEnvioJustificativa_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4WebEnvioJustificativa_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_IncrementaProgressoJustificativaDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        public void remove_IncrementaProgressoJustificativa(__Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        __Ponto4WebEnvioJustificativa_SinkHelper helper = (__Ponto4WebEnvioJustificativa_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_IncrementaProgressoJustificativaDelegate != null) && helper.m_IncrementaProgressoJustificativaDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        public __Ponto4WebEnvioJustificativa_EventProvider(object pConnectionPointContainer_)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) pConnectionPointContainer_;
        }

        /// <summary>
        /// Runs Finalize, then calls GC.SuppressFinalize so the runtime does not also queue this
        /// object's finalizer.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
