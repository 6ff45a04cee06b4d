/*
 * Connects .NET delegates to the single Processo COM event through a connection point.
 * add_Processo obtains the connection point lazily through Init, registers a new
 * __clsREGS_OFFLINE_SinkHelper with Advise and keeps it with its cookie. remove_Processo finds the
 * first helper whose delegate equals the handler, unregisters it, and releases the connection
 * point when that helper was the last one. Both run under a lock on the provider instance.
 */
namespace Ponto4DLL
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Threading;

    internal sealed partial class __clsREGS_OFFLINE_EventProvider : __clsREGS_OFFLINE_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one helper per add_Processo call; it is null before the first subscription and
        /// null again after the last one is removed.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called by add_Processo only under the lock and only when no connection point is held; it
        /// replaces the helper list with an empty one.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppCP = null;
            // Interface ID of the outgoing event interface, built from raw bytes;
            // FindConnectionPoint looks the connection point up by this ID.
            Guid riid = new Guid(new byte[] { 0xd4, 0xd6, 0xa1, 0x37, 0x92, 0x7b, 0x53, 70, 0xad, 0x4f, 0x16, 0x3e, 0xb3, 0x6b, 0x27, 0xd0 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void add_Processo(__clsREGS_OFFLINE_ProcessoEventHandler handler)
        {
            __clsREGS_OFFLINE_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __clsREGS_OFFLINE_SinkHelper();
                // The cookie is copied into the helper before it joins the list, so
                // remove_Processo always has a cookie from Advise to pass to Unadvise.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ProcessoDelegate = handler;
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
        /// Removes at most one subscription per call; a handler that is not found, or a list that
        /// is null, leaves everything unchanged.
        /// </summary>
        public void remove_Processo(__clsREGS_OFFLINE_ProcessoEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    // Read before RemoveAt, so a value of 1 below means the list has just become
                    // empty.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        __clsREGS_OFFLINE_SinkHelper helper = (__clsREGS_OFFLINE_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_ProcessoDelegate != null) && helper.m_ProcessoDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: with three handlers subscribed, removing them one by one
                            // sees counts 3, 2 and 1; only the last removal releases the
                            // connection point and nulls both fields.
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

        /// <summary>
        /// Only stores the container; the connection point is not requested until the first
        /// add_Processo call.
        /// </summary>
        public __clsREGS_OFFLINE_EventProvider(object pConnectionPointContainer_)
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
