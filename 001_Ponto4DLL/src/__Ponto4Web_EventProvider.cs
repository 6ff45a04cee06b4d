/*
 * Connects .NET delegates to eight COM events of one source object. The four PreparaProgresso
 * events carry a message and a description, and the four IncrementaProgresso events carry no
 * arguments. Every add_ method creates a __Ponto4Web_SinkHelper with only that event's delegate
 * set, registers it with IConnectionPoint.Advise and appends it to one list shared by all eight
 * events. Every remove_ method finds the first helper whose matching delegate equals the handler,
 * calls Unadvise with that helper's cookie and drops it. Init fetches the connection point lazily,
 * the connection point is released when the shared list empties, and all adds and removes
 * serialize on a lock taken on the provider itself.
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

    internal sealed partial class __Ponto4Web_EventProvider : __Ponto4Web_Event, IDisposable
    {
        /// <summary>
        /// Kept for the life of the provider because Init may look the connection point up more
        /// than once: once at the start, and again after each time the list has emptied.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds the helpers for all eight events together, so its Count is the total number of
        /// live subscriptions, and that total decides when the connection point is released.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// The single connection point that all eight events share. Init sets it, and the removal
        /// that empties the list releases it and sets it back to null.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// The add methods call this only while holding the lock and only when m_ConnectionPoint is
        /// null. At those times the list it replaces is also null, so no live helper is lost.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppCP = null;
            // Interface ID of the outgoing event interface, built from raw bytes; it must match an
            // interface the source exposes for FindConnectionPoint to succeed.
            Guid riid = new Guid(new byte[] { 250, 0x67, 0xde, 0xf8, 0x79, 0xdf, 0xd9, 0x45, 0xbd, 0xfc, 0x90, 0xf9, 0xa1, 0x9c, 250, 0x1a });
            // If this throws, both fields are left unchanged, so the calling add fails and a later
            // add tries Init again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each call adds a separate COM registration, even for the same handler, so subscriptions
        /// are counted rather than deduplicated.
        /// </summary>
        public void add_PreparaProgressoTemporario(__Ponto4Web_PreparaProgressoTemporarioEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                // lockTaken is set only when the lock is actually taken, so the finally block never
                // exits a monitor this thread does not hold.
                Monitor.Enter(this, ref lockTaken);
                // True on the first subscription to any of the eight events and after the last
                // subscription has been removed; only then does Init run.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                // Advise must succeed before the helper is stored, so every helper in the list
                // carries a cookie that the source returned.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only this delegate is set and the other seven stay null, so this helper ignores
                // the other events the source sends to it.
                helper.m_PreparaProgressoTemporarioDelegate = handler;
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
        /// Removes at most one subscription per call: the first helper in list order whose
        /// PreparaProgressoTemporario delegate equals handler. Delegate equality compares both
        /// target and method.
        /// </summary>
        public void remove_PreparaProgressoTemporario(__Ponto4Web_PreparaProgressoTemporarioEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                // Null means nothing is subscribed to any of the eight events, so the call returns
                // without touching the connection point.
                if (this.m_aEventSinkHelpers != null)
                {
                    // Read before anything is removed; it counts subscriptions across all eight
                    // events, not just this one.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        // The null check skips helpers that were created for the other seven
                        // events.
                        if ((helper.m_PreparaProgressoTemporarioDelegate != null) && helper.m_PreparaProgressoTemporarioDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // The cookie stored at Advise time identifies this sink to the source;
                            // after Unadvise the source stops calling it.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count is the size before RemoveAt, so 1 means the list is now empty.
                            // Example: two PreparaProgressoTemporario handlers give count 2, so
                            // the first removal keeps the connection, and the second sees count 1
                            // and releases it.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Leaving the loop here is required, because after RemoveAt the
                            // indices have shifted, count is stale and the list may already be
                            // null.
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
        /// Same flow for PreparaProgressoPeriodo: a new helper and cookie per call, appended to the
        /// list shared with the other events.
        /// </summary>
        public void add_PreparaProgressoPeriodo(__Ponto4Web_PreparaProgressoPeriodoEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the PreparaProgressoPeriodo field is filled, so this helper forwards only
                // the message and description of that event.
                helper.m_PreparaProgressoPeriodoDelegate = handler;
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
        /// Matches on m_PreparaProgressoPeriodoDelegate only, so the same delegate subscribed to a
        /// different event is not found and stays registered.
        /// </summary>
        public void remove_PreparaProgressoPeriodo(__Ponto4Web_PreparaProgressoPeriodoEventHandler handler)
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
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_PreparaProgressoPeriodoDelegate != null) && helper.m_PreparaProgressoPeriodoDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: one PreparaProgressoPeriodo subscription and one
                            // IncrementaProgressoDados subscription give count 2, so removing the
                            // first leaves the connection point alive for the second.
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
        /// Subscribes a handler that the helper calls with the message and description strings of
        /// PreparaProgressoDados.
        /// </summary>
        public void add_PreparaProgressoDados(__Ponto4Web_PreparaProgressoDadosEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                // Registering before storing means a failed Advise leaves the list unchanged; the
                // finally block still releases the lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_PreparaProgressoDadosDelegate = handler;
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
        /// Removes the first PreparaProgressoDados subscription whose delegate equals handler; the
        /// call does nothing if there is no such subscription.
        /// </summary>
        public void remove_PreparaProgressoDados(__Ponto4Web_PreparaProgressoDadosEventHandler handler)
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
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_PreparaProgressoDadosDelegate != null) && helper.m_PreparaProgressoDadosDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                // ReleaseComObject drops this wrapper's reference to the
                                // connection point, and the field is cleared right after so no
                                // later call uses the released object.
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
        /// Subscribes to PreparaProgressoConfiguracoes; if this is the very first subscription,
        /// Init runs first under the same lock.
        /// </summary>
        public void add_PreparaProgressoConfiguracoes(__Ponto4Web_PreparaProgressoConfiguracoesEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The cookie is stored before the delegate, and both are in place before the
                // helper joins the list that the remove methods search.
                helper.m_PreparaProgressoConfiguracoesDelegate = handler;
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
        /// Removal for PreparaProgressoConfiguracoes; helpers created for other events never match
        /// because their field for this event is null.
        /// </summary>
        public void remove_PreparaProgressoConfiguracoes(__Ponto4Web_PreparaProgressoConfiguracoesEventHandler handler)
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
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_PreparaProgressoConfiguracoesDelegate != null) && helper.m_PreparaProgressoConfiguracoesDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Only a removal that leaves the shared list empty releases the
                            // connection point, whichever event it belongs to.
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
        /// Subscribes a parameterless handler, which the helper invokes each time the source raises
        /// IncrementaProgressoTemporario.
        /// </summary>
        public void add_IncrementaProgressoTemporario(__Ponto4Web_IncrementaProgressoTemporarioEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The add and remove methods for one event use the same helper field, which is
                // what lets the remove method find this registration later.
                helper.m_IncrementaProgressoTemporarioDelegate = handler;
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
        /// Removes one IncrementaProgressoTemporario subscription; a handler added twice needs two
        /// calls.
        /// </summary>
        public void remove_IncrementaProgressoTemporario(__Ponto4Web_IncrementaProgressoTemporarioEventHandler handler)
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
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_IncrementaProgressoTemporarioDelegate != null) && helper.m_IncrementaProgressoTemporarioDelegate.Equals(handler))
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

        /// <summary>
        /// Subscribes to IncrementaProgressoPeriodo, with a separate Advise and cookie per call.
        /// </summary>
        public void add_IncrementaProgressoPeriodo(__Ponto4Web_IncrementaProgressoPeriodoEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_IncrementaProgressoPeriodoDelegate = handler;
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
        /// Removal for IncrementaProgressoPeriodo; it does nothing when the list is null or holds
        /// no matching helper.
        /// </summary>
        public void remove_IncrementaProgressoPeriodo(__Ponto4Web_IncrementaProgressoPeriodoEventHandler handler)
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
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_IncrementaProgressoPeriodoDelegate != null) && helper.m_IncrementaProgressoPeriodoDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                // After this release the next add call to any of the eight events
                                // finds a null connection point and runs Init again.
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
        /// Subscribes to IncrementaProgressoDados using the same lazy Init and Advise sequence as
        /// the other add methods.
        /// </summary>
        public void add_IncrementaProgressoDados(__Ponto4Web_IncrementaProgressoDadosEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_IncrementaProgressoDadosDelegate = handler;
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
        /// Removal for IncrementaProgressoDados; it matches on that event's delegate field only.
        /// </summary>
        public void remove_IncrementaProgressoDados(__Ponto4Web_IncrementaProgressoDadosEventHandler handler)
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
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_IncrementaProgressoDadosDelegate != null) && helper.m_IncrementaProgressoDadosDelegate.Equals(handler))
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

        /// <summary>
        /// Subscribes to IncrementaProgressoConfiguracoes; the lock keeps Init and the list append
        /// from interleaving with another thread's add or remove.
        /// </summary>
        public void add_IncrementaProgressoConfiguracoes(__Ponto4Web_IncrementaProgressoConfiguracoesEventHandler handler)
        {
            __Ponto4Web_SinkHelper helper;
            bool lockTaken = false;
            try
            {
                int cookie;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                helper = new __Ponto4Web_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_IncrementaProgressoConfiguracoesDelegate = handler;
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
        /// Removal for IncrementaProgressoConfiguracoes; Unadvise runs after the helper has left
        /// the list, and both happen under the lock.
        /// </summary>
        public void remove_IncrementaProgressoConfiguracoes(__Ponto4Web_IncrementaProgressoConfiguracoesEventHandler handler)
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
                        __Ponto4Web_SinkHelper helper = (__Ponto4Web_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_IncrementaProgressoConfiguracoesDelegate != null) && helper.m_IncrementaProgressoConfiguracoesDelegate.Equals(handler))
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

        /// <summary>
        /// Only stores the container; no connection point is requested until the first add, so a
        /// provider that never gets subscribers never calls Advise.
        /// </summary>
        public __Ponto4Web_EventProvider(object pConnectionPointContainer_)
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
