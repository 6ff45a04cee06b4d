/*
 * Bridges COM connection-point events to .NET delegates for several progress and prompt event
 * sources. Each sink helper implements one source interface and forwards each incoming call to a
 * delegate field, dropping the call when that field is null. Each event provider wraps a COM
 * object as an IConnectionPointContainer and looks up its connection point only when the first
 * handler is added. It gives every added handler its own sink helper with its own Advise cookie.
 * Removing a handler unadvises its sink, and removing the last one releases the connection point
 * so the next add looks it up again.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace Ponto4DLL
{

    /// <summary>
    /// Each instance is advised on a connection point as one COM event sink.
    /// ClassInterfaceType.None exposes only the implemented source interface to COM, with no
    /// generated class interface, and FHidden marks the type hidden in the type library. An
    /// instance made by a provider carries one non-null delegate, the one set by the add method
    /// that created it.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __Ponto4WebEnvioConfiguracoes_SinkHelper : __Ponto4WebEnvioConfiguracoes
    {
        /// <summary>
        /// Target for the increment notification. It stays null on sinks created for the prepare
        /// event, so increment calls arriving on those sinks are ignored.
        /// </summary>
        public __Ponto4WebEnvioConfiguracoes_IncrementaProgressoConfiguracoesEventHandler m_IncrementaProgressoConfiguracoesDelegate;

        /// <summary>
        /// Target for the prepare notification. It receives the Max and Texto strings exactly as
        /// the source sends them.
        /// </summary>
        public __Ponto4WebEnvioConfiguracoes_PreparaProgressoConfiguracoesEventHandler m_PreparaProgressoConfiguracoesDelegate;

        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this sink. The provider passes it back to
        /// Unadvise, so it must be stored before a removal can cancel this sink. It stays zero
        /// until the provider fills it.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the COM event source. With no delegate attached the call returns without doing
        /// anything, so an unused sink never raises an error back to the source.
        /// </summary>
        public void IncrementaProgressoConfiguracoes()
        {
            if (m_IncrementaProgressoConfiguracoesDelegate != null)
            {
                m_IncrementaProgressoConfiguracoesDelegate.Invoke();
            }
        }

        /// <summary>
        /// Forwards both strings unchanged. Max is not parsed here, so any conversion of it is left
        /// to the handler.
        /// </summary>
        public void PreparaProgressoConfiguracoes(string Max, string Texto)
        {
            if (m_PreparaProgressoConfiguracoesDelegate != null)
            {
                m_PreparaProgressoConfiguracoesDelegate.Invoke(Max, Texto);
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly creates sinks. The explicit resets repeat the
        /// field defaults and leave the sink inert until a provider fills in the cookie and one
        /// delegate.
        /// </summary>
        internal __Ponto4WebEnvioConfiguracoes_SinkHelper()
        {
            m_dwCookie = 0;
            m_IncrementaProgressoConfiguracoesDelegate = null;
            m_PreparaProgressoConfiguracoesDelegate = null;
        }
    }

    internal sealed partial class __Ponto4WebEnvioConfiguracoes_EventProvider : __Ponto4WebEnvioConfiguracoes_Event, IDisposable
    {
        /// <summary>
        /// Source object given at construction. Init queries it for the connection point, and it
        /// may do so again after a full teardown, so it stays set for the provider's lifetime.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds one entry per added handler, in the order they were added. It is null before the
        /// first add and after the last handler is removed, and the remove methods treat null as
        /// nothing to do.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null doubles as the not-initialised flag: each add method calls Init when it finds this
        /// null.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Builds the source interface ID from its fixed 16 bytes, asks the container for that
        /// connection point and starts an empty sink list. The bytes are read in the layout the
        /// Guid(byte[]) constructor expects, so they cannot be reordered. Callers already hold the
        /// provider lock. Init runs again after the last handler has been removed.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint;
            Guid guid;
            byte[] guidBytes = new byte[16];
            guidBytes[0] = 19;
            guidBytes[1] = 13;
            guidBytes[2] = 250;
            guidBytes[3] = 242;
            guidBytes[4] = 31;
            guidBytes[5] = 218;
            guidBytes[6] = 104;
            guidBytes[7] = 69;
            guidBytes[8] = 157;
            guidBytes[9] = 66;
            guidBytes[10] = 55;
            guidBytes[11] = 19;
            guidBytes[12] = 145;
            guidBytes[13] = 140;
            guidBytes[14] = 153;
            guidBytes[15] = 196;
            guid = new Guid(guidBytes);
            m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Advises a new sink on every call rather than reusing one. Adding the same handler twice
        /// therefore creates two sinks and two cookies, and the handler runs twice per event. The
        /// cookie and delegate are set only after Advise returns, and if Advise throws the sink is
        /// never added to the list.
        /// </summary>
        public void add_IncrementaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_IncrementaProgressoConfiguracoesEventHandler handler)
        {
            __Ponto4WebEnvioConfiguracoes_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                // Locks on the provider itself so that concurrent adds and removes cannot race on
                // the list or on the lazy Init. lockTaken makes the finally block release only a
                // lock that was actually acquired.
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __Ponto4WebEnvioConfiguracoes_SinkHelper();
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_IncrementaProgressoConfiguracoesDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// Scans the sinks in add order and removes only the first one whose increment delegate
        /// equals the handler, using delegate equality (same target and method). A handler that was
        /// never added, or a null handler, leaves everything unchanged.
        /// </summary>
        public void remove_IncrementaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_IncrementaProgressoConfiguracoesEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    // count is read before the removal, so it still includes the sink that is
                    // about to be removed.
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            // Sinks created for the prepare event have a null increment delegate,
                            // so the null check skips them.
                            __Ponto4WebEnvioConfiguracoes_SinkHelper sinkHelper = (__Ponto4WebEnvioConfiguracoes_SinkHelper)m_aEventSinkHelpers[index];
                            if (sinkHelper.m_IncrementaProgressoConfiguracoesDelegate != null && sinkHelper.m_IncrementaProgressoConfiguracoesDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                // The sink has already left the list when Unadvise runs, so the
                                // list no longer holds a sink whose advise is cancelled, even if
                                // Unadvise throws.
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Example: with three sinks count is 3, so after one is removed
                                // the connection stays open for the other two. With one sink count
                                // is 1, so the connection point is released and both fields become
                                // null.
                                if (count > 1)
                                {
                                    break;
                                }
                                // ReleaseComObject drops the runtime wrapper's reference. Nulling
                                // the fields afterwards makes the next add run Init again instead
                                // of using the released object.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            // If the index reaches count with no match, the loop ends and nothing
                            // changes.
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// Follows the same steps as the increment add, but the new sink carries only the prepare
        /// delegate. Both events share one connection point and one sink list.
        /// </summary>
        public void add_PreparaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_PreparaProgressoConfiguracoesEventHandler handler)
        {
            __Ponto4WebEnvioConfiguracoes_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __Ponto4WebEnvioConfiguracoes_SinkHelper();
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_PreparaProgressoConfiguracoesDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// Matches on the prepare delegate only, so it never removes sinks created for increment
        /// handlers. It can still release the shared connection point if the removed sink was the
        /// last entry of either kind.
        /// </summary>
        public void remove_PreparaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_PreparaProgressoConfiguracoesEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            __Ponto4WebEnvioConfiguracoes_SinkHelper sinkHelper = (__Ponto4WebEnvioConfiguracoes_SinkHelper)m_aEventSinkHelpers[index];
                            if (sinkHelper.m_PreparaProgressoConfiguracoesDelegate != null && sinkHelper.m_PreparaProgressoConfiguracoesDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Because both event kinds share the list, count here includes
                                // increment sinks too. One prepare sink plus one increment sink
                                // gives count 2, so removing the prepare sink keeps the connection
                                // alive.
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// The cast throws InvalidCastException when obj does not implement
        /// IConnectionPointContainer. No connection point is looked up until the first add.
        /// </summary>
        public __Ponto4WebEnvioConfiguracoes_EventProvider(object obj)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)obj;
        }

        /// <summary>
        /// Calls Finalize directly and then GC.SuppressFinalize, so the runtime does not run the
        /// finalizer a second time for this instance.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sink for the __Ponto4WebEnvioEmpresas source interface. It follows the same forwarding rules
    /// as __Ponto4WebEnvioConfiguracoes_SinkHelper: each call reaches its delegate only when that
    /// delegate is set.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __Ponto4WebEnvioEmpresas_SinkHelper : __Ponto4WebEnvioEmpresas
    {
        public __Ponto4WebEnvioEmpresas_IncrementaProgressoEmpresaEventHandler m_IncrementaProgressoEmpresaDelegate;

        public __Ponto4WebEnvioEmpresas_PreparaProgressoEmpresaEventHandler m_PreparaProgressoEmpresaDelegate;

        /// <summary>
        /// Filled by the provider right after Advise and read back when the sink is unadvised.
        /// </summary>
        public int m_dwCookie;

        public void IncrementaProgressoEmpresa()
        {
            if (m_IncrementaProgressoEmpresaDelegate != null)
            {
                m_IncrementaProgressoEmpresaDelegate.Invoke();
            }
        }

        /// <summary>
        /// Passes Max and Texto through untouched. A null delegate turns the call into a no-op.
        /// </summary>
        public void PreparaProgressoEmpresa(string Max, string Texto)
        {
            if (m_PreparaProgressoEmpresaDelegate != null)
            {
                m_PreparaProgressoEmpresaDelegate.Invoke(Max, Texto);
            }
        }

        internal __Ponto4WebEnvioEmpresas_SinkHelper()
        {
            m_dwCookie = 0;
            m_IncrementaProgressoEmpresaDelegate = null;
            m_PreparaProgressoEmpresaDelegate = null;
        }
    }

    internal sealed partial class __Ponto4WebEnvioEmpresas_EventProvider : __Ponto4WebEnvioEmpresas_Event, IDisposable
    {
        /// <summary>
        /// Wrapped source object for the __Ponto4WebEnvioEmpresas events, kept for every later Init
        /// call.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Sinks for both of this source's events live together here. The connection point is
        /// therefore released only when neither event has any handler left.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up a different connection point from the other providers because its 16 ID bytes
        /// differ. It runs again on the first add after every full teardown.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint;
            Guid guid;
            byte[] guidBytes = new byte[16];
            guidBytes[0] = 99;
            guidBytes[1] = 115;
            guidBytes[2] = 224;
            guidBytes[3] = 119;
            guidBytes[4] = 226;
            guidBytes[5] = 186;
            guidBytes[6] = 74;
            guidBytes[7] = 69;
            guidBytes[8] = 140;
            guidBytes[9] = 247;
            guidBytes[10] = 127;
            guidBytes[11] = 116;
            guidBytes[12] = 154;
            guidBytes[13] = 226;
            guidBytes[14] = 78;
            guidBytes[15] = 23;
            guid = new Guid(guidBytes);
            m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each call adds one sink and one Advise cookie, even for a handler that is already
        /// registered.
        /// </summary>
        public void add_IncrementaProgressoEmpresa(__Ponto4WebEnvioEmpresas_IncrementaProgressoEmpresaEventHandler handler)
        {
            __Ponto4WebEnvioEmpresas_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __Ponto4WebEnvioEmpresas_SinkHelper();
                // Advise must succeed before the sink is recorded, so the list only ever holds
                // sinks that were advised.
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_IncrementaProgressoEmpresaDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// Removes at most one registration per call. A handler added twice needs two removes
        /// before it stops firing.
        /// </summary>
        public void remove_IncrementaProgressoEmpresa(__Ponto4WebEnvioEmpresas_IncrementaProgressoEmpresaEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            __Ponto4WebEnvioEmpresas_SinkHelper sinkHelper = (__Ponto4WebEnvioEmpresas_SinkHelper)m_aEventSinkHelpers[index];
                            if (sinkHelper.m_IncrementaProgressoEmpresaDelegate != null && sinkHelper.m_IncrementaProgressoEmpresaDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                // The cookie stored at add time identifies which advise to cancel.
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Reached only when the removed sink was the only entry, so no
                                // other handler still depends on the connection point.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// Creates a sink that answers only to the prepare event. Its increment delegate stays
        /// null, so increment calls on it do nothing.
        /// </summary>
        public void add_PreparaProgressoEmpresa(__Ponto4WebEnvioEmpresas_PreparaProgressoEmpresaEventHandler handler)
        {
            __Ponto4WebEnvioEmpresas_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __Ponto4WebEnvioEmpresas_SinkHelper();
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_PreparaProgressoEmpresaDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// Only the first matching entry is removed; any later duplicates stay advised.
        /// </summary>
        public void remove_PreparaProgressoEmpresa(__Ponto4WebEnvioEmpresas_PreparaProgressoEmpresaEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            __Ponto4WebEnvioEmpresas_SinkHelper sinkHelper = (__Ponto4WebEnvioEmpresas_SinkHelper)m_aEventSinkHelpers[index];
                            if (sinkHelper.m_PreparaProgressoEmpresaDelegate != null && sinkHelper.m_PreparaProgressoEmpresaDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// Stores the source object without touching COM. The first add method called does the
        /// lookup.
        /// </summary>
        public __Ponto4WebEnvioEmpresas_EventProvider(object obj)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)obj;
        }

        /// <summary>
        /// Same two-step pattern as the other providers: Finalize is called directly, then
        /// SuppressFinalize stops the runtime from calling it again.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sink for the __Ponto4WebFuncionarios source interface. It declares the prepare delegate
    /// first but behaves the same way, forwarding each call only when the matching delegate is set.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __Ponto4WebFuncionarios_SinkHelper : __Ponto4WebFuncionarios
    {
        public __Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler m_PreparaProgressoFuncionarioDelegate;

        public __Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler m_IncrementaProgressoFuncionarioDelegate;

        /// <summary>
        /// Advise cookie for this sink, zero until the provider stores the real value.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Forwards Max and Texto unchanged, or does nothing if no prepare handler is attached.
        /// </summary>
        public void PreparaProgressoFuncionario(string Max, string Texto)
        {
            if (m_PreparaProgressoFuncionarioDelegate != null)
            {
                m_PreparaProgressoFuncionarioDelegate.Invoke(Max, Texto);
            }
        }

        /// <summary>
        /// Takes no arguments, so the handler gets only the fact that the event fired.
        /// </summary>
        public void IncrementaProgressoFuncionario()
        {
            if (m_IncrementaProgressoFuncionarioDelegate != null)
            {
                m_IncrementaProgressoFuncionarioDelegate.Invoke();
            }
        }

        internal __Ponto4WebFuncionarios_SinkHelper()
        {
            m_dwCookie = 0;
            m_PreparaProgressoFuncionarioDelegate = null;
            m_IncrementaProgressoFuncionarioDelegate = null;
        }
    }

    internal sealed partial class __Ponto4WebFuncionarios_EventProvider : __Ponto4WebFuncionarios_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Mixed list of prepare and increment sinks for this source, in add order.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called under the lock from either add method when m_ConnectionPoint is null. It replaces
        /// any earlier list with a new empty one.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint;
            Guid guid;
            byte[] guidBytes = new byte[16];
            guidBytes[0] = 79;
            guidBytes[1] = 86;
            guidBytes[2] = 19;
            guidBytes[3] = 10;
            guidBytes[4] = 160;
            guidBytes[5] = 222;
            guidBytes[6] = 11;
            guidBytes[7] = 74;
            guidBytes[8] = 137;
            guidBytes[9] = 219;
            guidBytes[10] = 96;
            guidBytes[11] = 163;
            guidBytes[12] = 124;
            guidBytes[13] = 8;
            guidBytes[14] = 96;
            guidBytes[15] = 9;
            guid = new Guid(guidBytes);
            m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Registers a prepare handler through a new sink. The connection point is found first if
        /// this is the first registration since construction or since the last teardown.
        /// </summary>
        public void add_PreparaProgressoFuncionario(__Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler handler)
        {
            __Ponto4WebFuncionarios_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __Ponto4WebFuncionarios_SinkHelper();
                // The out cookie is copied into the sink so the matching remove can cancel exactly
                // this advise.
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_PreparaProgressoFuncionarioDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// Example: after handler A is added for prepare and handler B for increment, the list is
        /// [A's sink, B's sink]. Removing A sees count 2, unadvises A's sink and keeps the
        /// connection for B.
        /// </summary>
        public void remove_PreparaProgressoFuncionario(__Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            __Ponto4WebFuncionarios_SinkHelper sinkHelper = (__Ponto4WebFuncionarios_SinkHelper)m_aEventSinkHelpers[index];
                            if (sinkHelper.m_PreparaProgressoFuncionarioDelegate != null && sinkHelper.m_PreparaProgressoFuncionarioDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // Only the removal of the last remaining sink gets here; the
                                // wrapper is released and the provider returns to its
                                // uninitialised state.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// Mirror of the prepare add; the sink gets only the increment delegate.
        /// </summary>
        public void add_IncrementaProgressoFuncionario(__Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler handler)
        {
            __Ponto4WebFuncionarios_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __Ponto4WebFuncionarios_SinkHelper();
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_IncrementaProgressoFuncionarioDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// After a teardown m_aEventSinkHelpers is null, so this method does nothing until another
        /// handler is added.
        /// </summary>
        public void remove_IncrementaProgressoFuncionario(__Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            __Ponto4WebFuncionarios_SinkHelper sinkHelper = (__Ponto4WebFuncionarios_SinkHelper)m_aEventSinkHelpers[index];
                            if (sinkHelper.m_IncrementaProgressoFuncionarioDelegate != null && sinkHelper.m_IncrementaProgressoFuncionarioDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// Only stores the cast source; every COM call waits for the first add.
        /// </summary>
        public __Ponto4WebFuncionarios_EventProvider(object obj)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)obj;
        }

        /// <summary>
        /// Finalize runs immediately and the object is then removed from finalization.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sink for the __clsIMP_FUNCIONARIOS source interface. Its two events carry a number pair and
    /// a pair of strings, and each reaches its delegate only when that delegate is set.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __clsIMP_FUNCIONARIOS_SinkHelper : __clsIMP_FUNCIONARIOS
    {
        /// <summary>
        /// Receives the short and int values of the Progresso event.
        /// </summary>
        public __clsIMP_FUNCIONARIOS_ProgressoEventHandler m_ProgressoDelegate;

        /// <summary>
        /// Receives the two strings of the PerguntaSobrescrever event.
        /// </summary>
        public __clsIMP_FUNCIONARIOS_PerguntaSobrescreverEventHandler m_PerguntaSobrescreverDelegate;

        public int m_dwCookie;

        /// <summary>
        /// tipo and qtd are forwarded as received; this sink gives them no meaning and does no
        /// range check.
        /// </summary>
        public void Progresso(short tipo, int qtd)
        {
            if (m_ProgressoDelegate != null)
            {
                m_ProgressoDelegate.Invoke(tipo, qtd);
            }
        }

        /// <summary>
        /// The method returns void, so nothing the handler decides goes back to the COM caller
        /// through this call.
        /// </summary>
        public void PerguntaSobrescrever(string codigoArquivo, string descricaoArquivo)
        {
            if (m_PerguntaSobrescreverDelegate != null)
            {
                m_PerguntaSobrescreverDelegate.Invoke(codigoArquivo, descricaoArquivo);
            }
        }

        internal __clsIMP_FUNCIONARIOS_SinkHelper()
        {
            m_dwCookie = 0;
            m_ProgressoDelegate = null;
            m_PerguntaSobrescreverDelegate = null;
        }
    }
    internal sealed partial class __clsIMP_FUNCIONARIOS_EventProvider : __clsIMP_FUNCIONARIOS_Event, IDisposable
    {
        /// <summary>
        /// Source object for the __clsIMP_FUNCIONARIOS events, queried again on each Init.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;

        private ArrayList m_aEventSinkHelpers;

        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Uses its own 16 ID bytes to find this source's connection point and resets the sink list
        /// to empty.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint;
            Guid guid;
            byte[] guidBytes = new byte[16];
            guidBytes[0] = 18;
            guidBytes[1] = 120;
            guidBytes[2] = 152;
            guidBytes[3] = 248;
            guidBytes[4] = 43;
            guidBytes[5] = 141;
            guidBytes[6] = 87;
            guidBytes[7] = 79;
            guidBytes[8] = 130;
            guidBytes[9] = 211;
            guidBytes[10] = 101;
            guidBytes[11] = 157;
            guidBytes[12] = 243;
            guidBytes[13] = 95;
            guidBytes[14] = 220;
            guidBytes[15] = 197;
            guid = new Guid(guidBytes);
            m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// One new sink and cookie per call, holding only the Progresso delegate.
        /// </summary>
        public void add_Progresso(__clsIMP_FUNCIONARIOS_ProgressoEventHandler handler)
        {
            __clsIMP_FUNCIONARIOS_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __clsIMP_FUNCIONARIOS_SinkHelper();
                // Advise may throw; the finally block still releases the lock, and no sink is
                // recorded.
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_ProgressoDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// Finds the first sink whose Progresso delegate equals the handler. Sinks made for
        /// PerguntaSobrescrever are skipped because their Progresso delegate is null.
        /// </summary>
        public void remove_Progresso(__clsIMP_FUNCIONARIOS_ProgressoEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            __clsIMP_FUNCIONARIOS_SinkHelper sinkHelper = (__clsIMP_FUNCIONARIOS_SinkHelper)m_aEventSinkHelpers[index];
                            // Delegate equality means a new delegate built from the same method
                            // and target also matches.
                            if (sinkHelper.m_ProgressoDelegate != null && sinkHelper.m_ProgressoDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                // The list held only this sink, so the connection point can go;
                                // the next add runs Init again.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// Registers a PerguntaSobrescrever handler on its own sink, sharing the connection point
        /// with any Progresso sinks.
        /// </summary>
        public void add_PerguntaSobrescrever(__clsIMP_FUNCIONARIOS_PerguntaSobrescreverEventHandler handler)
        {
            __clsIMP_FUNCIONARIOS_SinkHelper sinkHelper;
            int pdwCookie;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                sinkHelper = new __clsIMP_FUNCIONARIOS_SinkHelper();
                m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                sinkHelper.m_dwCookie = pdwCookie;
                sinkHelper.m_PerguntaSobrescreverDelegate = handler;
                m_aEventSinkHelpers.Add(sinkHelper);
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
        /// Example: with two PerguntaSobrescrever sinks and one Progresso sink, removing one
        /// PerguntaSobrescrever handler sees count 3 and only unadvises that sink.
        /// </summary>
        public void remove_PerguntaSobrescrever(__clsIMP_FUNCIONARIOS_PerguntaSobrescreverEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            __clsIMP_FUNCIONARIOS_SinkHelper sinkHelper = (__clsIMP_FUNCIONARIOS_SinkHelper)m_aEventSinkHelpers[index];
                            if (sinkHelper.m_PerguntaSobrescreverDelegate != null && sinkHelper.m_PerguntaSobrescreverDelegate.Equals(handler))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if (count > 1)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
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
        /// The cast fails with InvalidCastException for an object that is not a connection-point
        /// container.
        /// </summary>
        public __clsIMP_FUNCIONARIOS_EventProvider(object obj)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)obj;
        }

        /// <summary>
        /// Calls Finalize now and tells the runtime not to finalize the instance later.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sink for the __ExportarBatidas source interface, which has a single event, so each instance
    /// carries only the Processo delegate and its cookie.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __ExportarBatidas_SinkHelper : __ExportarBatidas
    {
        /// <summary>
        /// Target for Processo; while it is null, incoming calls are dropped.
        /// </summary>
        public __ExportarBatidas_ProcessoEventHandler m_ProcessoDelegate;

        public int m_dwCookie;

        /// <summary>
        /// Passes the counter and the maximum through unchanged with no range check; for example 3
        /// and 10 reach the handler as 3 and 10.
        /// </summary>
        public void Processo(int intContador, int intMaximo)
        {
            if (m_ProcessoDelegate != null)
            {
                m_ProcessoDelegate.Invoke(intContador, intMaximo);
            }
        }

        /// <summary>
        /// Starts with cookie zero and no delegate; the code that advises the sink must set both.
        /// </summary>
        internal __ExportarBatidas_SinkHelper()
        {
            m_dwCookie = 0;
            m_ProcessoDelegate = null;
        }
    }

}
