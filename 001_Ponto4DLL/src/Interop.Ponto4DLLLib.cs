namespace Ponto4DLL
{
    /// <summary>
    /// Event provider implementation to connect CP to sinks
    /// </summary>
    sealed internal partial class __ExportarBatidas_EventProvider : Ponto4DLL.__ExportarBatidas_Event, System.IDisposable
    {
        /// <summary>
        /// Kept for the provider's whole lifetime so the connection point can be looked up again
        /// after the last handler is removed and another is added.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per added handler, in the order added. It is null before the first add
        /// and again after the last remove.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means no COM connection is held. Add checks this to decide whether Init must run
        /// first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called only from add, while the lock is held. If FindConnectionPoint throws, neither
        /// field is assigned, so m_ConnectionPoint stays null and the next add runs Init again.
        /// </summary>
        private void Init()
        {
            // Temporary connection point object
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            // Temp guid object
            System.Guid tempGuid = new System.Guid(new byte[] { 53, 109, 197, 98, 253, 62, 190, 68, 
                                                                132, 149, 219, 3, 210, 174, 228, 220 });
            // Find the right connection point
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            // oh, Boy! We find it!!!
            m_ConnectionPoint = tempConnectionPoint;
            // Init event helpers array
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Each add advises its own sink helper, so every handler gets its own COM connection and
        /// cookie. Adding the same handler twice advises twice, and it then runs twice per event.
        /// </summary>
        public event Ponto4DLL.__ExportarBatidas_ProcessoEventHandler Processo
        {
            add
            {
                // Sink helper
                Ponto4DLL.__ExportarBatidas_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                // Monitor.Enter sets lockTaken only once the lock is held, so the finally block
                // exits only a lock this call actually took. Locking on this also serialises with
                // any outside code that locks the same provider instance.
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__ExportarBatidas_SinkHelper();
                    // Zero is a placeholder; the real cookie comes back from Advise and is what
                    // Unadvise needs later.
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    // The delegate is stored after Advise. A callback that arrives in between
                    // finds a null delegate and is dropped. If Advise throws, the helper is never
                    // added to the list and the lock is still released.
                    tempSinkHelper.m_ProcessoDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            // Removes at most one helper: the first whose delegate equals value. Removing a
            // handler that was never added, or removing before any add, does nothing.
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__ExportarBatidas_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // The count is read before RemoveAt, so a value of 1 means this helper was
                        // the only one in the list.
                        tempCount = m_aEventSinkHelpers.Count;

                        // The loop breaks right after RemoveAt, so the index shift it causes is
                        // never observed.
                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__ExportarBatidas_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_ProcessoDelegate != null) && tempSinkHelper.m_ProcessoDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                // Only the first match is removed. A handler added twice needs two
                                // removes before it stops firing.
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// The cast throws InvalidCastException if objParent does not implement
        /// IConnectionPointContainer. No connection point is looked up until the first add.
        /// </summary>
        public __ExportarBatidas_EventProvider(System.Object objParent)
        {
            // Retrieve connection point container interface
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objParent;
        }

        // Free all resources
        public void Dispose()
        {
            // Runs the finalizer logic directly, so cleanup happens at Dispose time rather than
            // whenever the GC reaches the object.
            Finalize();
            // Stops the GC from running the finalizer a second time after the explicit call above.
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// ClassInterfaceType.None generates no class interface, so COM reaches this helper only
    /// through the event interface it implements. FHidden keeps it out of type library listings.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    sealed public class __ArquivarCalculos_SinkHelper : Ponto4DLL.__ArquivarCalculos
    {
        /// <summary>
        /// Each helper gets only one of these two delegates, depending on which event it was added
        /// for. The other stays null.
        /// </summary>
        public Ponto4DLL.__ArquivarCalculos_ProcessoTotalEventHandler m_ProcessoTotalDelegate;
        public Ponto4DLL.__ArquivarCalculos_ProcessoParcialEventHandler m_ProcessoParcialDelegate;
        /// <summary>
        /// Cookie returned by Advise. It stays 0 until the provider stores it.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Progresso and Valor are passed by reference, so values a handler writes into them are
        /// returned to the COM caller.
        /// </summary>
        public void ProcessoTotal(ref int Progresso, ref int Valor)
        {
            // A null delegate means this helper was added for ProcessoParcial, so the callback is
            // ignored here. A handler exception is not caught and propagates back to COM.
            if (m_ProcessoTotalDelegate != null)
            {
                m_ProcessoTotalDelegate.Invoke(ref Progresso, ref Valor);
                return;
            }
        } // ProcessoTotal
        /// <summary>
        /// Same by-reference rule as ProcessoTotal. This method is a no-op on helpers added for
        /// ProcessoTotal.
        /// </summary>
        public void ProcessoParcial(ref int Progresso, ref int Valor)
        {
            if (m_ProcessoParcialDelegate != null)
            {
                m_ProcessoParcialDelegate.Invoke(ref Progresso, ref Valor);
                return;
            }
        } // ProcessoParcial
        /// <summary>
        /// Internal, so only this assembly creates helpers. Both delegates start null, and the
        /// provider sets exactly one of them.
        /// </summary>
        internal __ArquivarCalculos_SinkHelper()
        {
            m_dwCookie = 0;
            m_ProcessoTotalDelegate = null;
            m_ProcessoParcialDelegate = null;
        }
    }

    /// <summary>
    /// Event provider implementation to connect CP to sinks
    /// </summary>
    sealed internal partial class __ArquivarCalculos_EventProvider : Ponto4DLL.__ArquivarCalculos_Event, System.IDisposable
    {
        /// <summary>
        /// Source of the single connection point shared by ProcessoTotal and ProcessoParcial.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds helpers for both events together. The release check in remove counts all of them,
        /// not just one event's helpers.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Whichever of the two events is added first creates the connection point. The other event
        /// reuses it.
        /// </summary>
        private void Init()
        {
            // Temporary connection point object
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            // Temp guid object
            System.Guid tempGuid = new System.Guid(new byte[] { 6, 66, 135, 236, 92, 87, 79, 73, 
                                                                159, 195, 129, 163, 253, 2, 56, 163 });
            // Find the right connection point
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            // oh, Boy! We find it!!!
            m_ConnectionPoint = tempConnectionPoint;
            // Init event helpers array
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Shares the lock, list and connection point with ProcessoParcial. Removing this event's
        /// last handler leaves the connection point alive while any ProcessoParcial helper remains.
        /// </summary>
        public event Ponto4DLL.__ArquivarCalculos_ProcessoTotalEventHandler ProcessoTotal
        {
            add
            {
                // Sink helper
                Ponto4DLL.__ArquivarCalculos_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                // Same lock as ProcessoParcial's accessors, so adds and removes on either event
                // never interleave.
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__ArquivarCalculos_SinkHelper();
                    // Cookie placeholder until Advise returns the real value.
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    // Stored after Advise; a callback arriving before this line is dropped by the
                    // helper's null check.
                    tempSinkHelper.m_ProcessoTotalDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__ArquivarCalculos_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                // Same lock-flag pattern as add, so a failed Enter never leads to an unmatched
                // Exit.
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // For example, with two ProcessoTotal handlers and one ProcessoParcial
                        // handler the list holds 3 helpers. Removing one gives a count of 3, so
                        // the connection point is kept. It is released only when the last
                        // remaining helper goes, at a count of 1.
                        tempCount = m_aEventSinkHelpers.Count;

                        // Helpers for ProcessoParcial have a null m_ProcessoTotalDelegate and are
                        // skipped by the test below. Delegate equality compares invocation lists,
                        // so a combined delegate matches only a helper added with an equal
                        // combination.
                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__ArquivarCalculos_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_ProcessoTotalDelegate != null) && tempSinkHelper.m_ProcessoTotalDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                // Stops after one match, so duplicates of the same handler stay
                                // advised.
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// Mirrors ProcessoTotal but sets only m_ProcessoParcialDelegate on its helper.
        /// </summary>
        public event Ponto4DLL.__ArquivarCalculos_ProcessoParcialEventHandler ProcessoParcial
        {
            add
            {
                // Sink helper
                Ponto4DLL.__ArquivarCalculos_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__ArquivarCalculos_SinkHelper();
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    // Only this delegate is set; the helper ignores ProcessoTotal callbacks.
                    tempSinkHelper.m_ProcessoParcialDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__ArquivarCalculos_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // Counts helpers of both events, so the connection point survives while
                        // any ProcessoTotal helper remains.
                        tempCount = m_aEventSinkHelpers.Count;

                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__ArquivarCalculos_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_ProcessoParcialDelegate != null) && tempSinkHelper.m_ProcessoParcialDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// Only stores the container. Nothing is advised until a handler is added.
        /// </summary>
        public __ArquivarCalculos_EventProvider(System.Object objParent)
        {
            // Retrieve connection point container interface
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objParent;
        }

        // Free all resources
        public void Dispose()
        {
            // Same explicit-finalize-then-suppress order as the other providers.
            Finalize();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Exposed to COM only through the event interface, and hidden from type library listings.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    sealed public class __clsSOLICITACOES_WEB_SinkHelper : Ponto4DLL.__clsSOLICITACOES_WEB
    {
        /// <summary>
        /// One of these four delegates is set per helper; the other three stay null, so their
        /// callbacks are ignored.
        /// </summary>
        public Ponto4DLL.__clsSOLICITACOES_WEB_SolicitaMotivoDescarteEventHandler m_SolicitaMotivoDescarteDelegate;
        public Ponto4DLL.__clsSOLICITACOES_WEB_SolicitaMotivoInclusaoEventHandler m_SolicitaMotivoInclusaoDelegate;
        public Ponto4DLL.__clsSOLICITACOES_WEB_SolicitaEquipamentoEventHandler m_SolicitaEquipamentoDelegate;
        public Ponto4DLL.__clsSOLICITACOES_WEB_AceitouSolicacaoEventHandler m_AceitouSolicacaoDelegate;
        /// <summary>
        /// Zero until Advise returns the cookie that Unadvise later needs.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Chave and Empresa are passed by value, so nothing a handler does is returned to the COM
        /// caller.
        /// </summary>
        public void SolicitaMotivoDescarte(string Chave, string Empresa)
        {
            if (m_SolicitaMotivoDescarteDelegate != null)
            {
                m_SolicitaMotivoDescarteDelegate.Invoke(Chave, Empresa);
                return;
            }
        } // SolicitaMotivoDescarte
        public void SolicitaMotivoInclusao(string Chave, string Empresa)
        {
            if (m_SolicitaMotivoInclusaoDelegate != null)
            {
                m_SolicitaMotivoInclusaoDelegate.Invoke(Chave, Empresa);
                return;
            }
        } // SolicitaMotivoInclusao
        /// <summary>
        /// Empresa is an int here, unlike the string Empresa of the two reason prompts.
        /// </summary>
        public void SolicitaEquipamento(string Chave, int Empresa, int Equipamento)
        {
            if (m_SolicitaEquipamentoDelegate != null)
            {
                m_SolicitaEquipamentoDelegate.Invoke(Chave, Empresa, Equipamento);
                return;
            }
        } // SolicitaEquipamento
        /// <summary>
        /// Fires only on helpers added for AceitouSolicacao; on the others the delegate is null and
        /// the call does nothing.
        /// </summary>
        public void AceitouSolicacao(int Empresa)
        {
            if (m_AceitouSolicacaoDelegate != null)
            {
                m_AceitouSolicacaoDelegate.Invoke(Empresa);
                return;
            }
        } // AceitouSolicacao
        /// <summary>
        /// All four delegates start null, and the provider sets exactly one of them after Advise.
        /// </summary>
        internal __clsSOLICITACOES_WEB_SinkHelper()
        {
            m_dwCookie = 0;
            m_SolicitaMotivoDescarteDelegate = null;
            m_SolicitaMotivoInclusaoDelegate = null;
            m_SolicitaEquipamentoDelegate = null;
            m_AceitouSolicacaoDelegate = null;
        }
    }

    /// <summary>
    /// Event provider implementation to connect CP to sinks
    /// </summary>
    sealed internal partial class __clsSOLICITACOES_WEB_EventProvider : Ponto4DLL.__clsSOLICITACOES_WEB_Event, System.IDisposable
    {
        /// <summary>
        /// Source of the connection point shared by all four request events.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list for all four events. The release rule in remove counts every helper, whichever
        /// event it belongs to.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Whichever of the four events is added first creates the shared connection point.
        /// </summary>
        private void Init()
        {
            // Temporary connection point object
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            // Temp guid object
            System.Guid tempGuid = new System.Guid(new byte[] { 203, 213, 118, 245, 14, 81, 63, 72, 
                                                                164, 6, 136, 71, 47, 255, 131, 156 });
            // Find the right connection point
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            // oh, Boy! We find it!!!
            m_ConnectionPoint = tempConnectionPoint;
            // Init event helpers array
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Shares the lock, list and connection point with the other three request events.
        /// </summary>
        public event Ponto4DLL.__clsSOLICITACOES_WEB_SolicitaMotivoDescarteEventHandler SolicitaMotivoDescarte
        {
            add
            {
                // Sink helper
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper();
                    // Placeholder until Advise supplies the cookie.
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    // Set after Advise, so a prompt fired in that gap reaches a null delegate and
                    // is dropped.
                    tempSinkHelper.m_SolicitaMotivoDescarteDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // For example, one handler on each of the four events gives a count of 4.
                        // Removing any one keeps the connection, and only the last remaining
                        // helper, at a count of 1, releases it.
                        tempCount = m_aEventSinkHelpers.Count;

                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_SolicitaMotivoDescarteDelegate != null) && tempSinkHelper.m_SolicitaMotivoDescarteDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// Same pattern; only m_SolicitaMotivoInclusaoDelegate is set on the new helper.
        /// </summary>
        public event Ponto4DLL.__clsSOLICITACOES_WEB_SolicitaMotivoInclusaoEventHandler SolicitaMotivoInclusao
        {
            add
            {
                // Sink helper
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper();
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    // Assigned after Advise, like the other request events.
                    tempSinkHelper.m_SolicitaMotivoInclusaoDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // The count covers helpers of all four events, not only inclusion-reason
                        // helpers.
                        tempCount = m_aEventSinkHelpers.Count;

                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_SolicitaMotivoInclusaoDelegate != null) && tempSinkHelper.m_SolicitaMotivoInclusaoDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// Same pattern; the helper carries only m_SolicitaEquipamentoDelegate.
        /// </summary>
        public event Ponto4DLL.__clsSOLICITACOES_WEB_SolicitaEquipamentoEventHandler SolicitaEquipamento
        {
            add
            {
                // Sink helper
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper();
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    tempSinkHelper.m_SolicitaEquipamentoDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // Release happens only when this is the provider's last helper across all
                        // four events.
                        tempCount = m_aEventSinkHelpers.Count;

                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_SolicitaEquipamentoDelegate != null) && tempSinkHelper.m_SolicitaEquipamentoDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// Same pattern; the helper carries only m_AceitouSolicacaoDelegate.
        /// </summary>
        public event Ponto4DLL.__clsSOLICITACOES_WEB_AceitouSolicacaoEventHandler AceitouSolicacao
        {
            add
            {
                // Sink helper
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper();
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    tempSinkHelper.m_AceitouSolicacaoDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // As above, the count includes every request event's helpers.
                        tempCount = m_aEventSinkHelpers.Count;

                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__clsSOLICITACOES_WEB_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_AceitouSolicacaoDelegate != null) && tempSinkHelper.m_AceitouSolicacaoDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// Stores the container only; FindConnectionPoint is deferred until the first add.
        /// </summary>
        public __clsSOLICITACOES_WEB_EventProvider(System.Object objParent)
        {
            // Retrieve connection point container interface
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objParent;
        }

        // Free all resources
        public void Dispose()
        {
            // Same explicit-finalize-then-suppress order as the other providers.
            Finalize();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Exposed to COM only through the event interface, and hidden from type library listings.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    sealed public class __ImportarArquivoTexto_SinkHelper : Ponto4DLL.__ImportarArquivoTexto
    {
        public Ponto4DLL.__ImportarArquivoTexto_ProgressoImportacaoEventHandler m_ProgressoImportacaoDelegate;
        public int m_dwCookie;
        /// <summary>
        /// All three arguments are by value, so a handler cannot pass changed progress values back.
        /// </summary>
        public void ProgressoImportacao(Ponto4DLL.TipoProcessoEquipamento Processo, int Progresso, int Total)
        {
            // With no handler attached to this helper the progress report is dropped.
            if (m_ProgressoImportacaoDelegate != null)
            {
                m_ProgressoImportacaoDelegate.Invoke(Processo, Progresso, Total);
                return;
            }
        } // ProgressoImportacao
        /// <summary>
        /// Cookie and delegate start empty; the provider fills both during add.
        /// </summary>
        internal __ImportarArquivoTexto_SinkHelper()
        {
            m_dwCookie = 0;
            m_ProgressoImportacaoDelegate = null;
        }
    }

    /// <summary>
    /// Event provider implementation to connect CP to sinks
    /// </summary>
    sealed internal partial class __ImportarArquivoTexto_EventProvider : Ponto4DLL.__ImportarArquivoTexto_Event, System.IDisposable
    {
        /// <summary>
        /// Source of the connection point for the single import-progress event.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs once per connection lifetime; after the last remove it runs again on the next add.
        /// </summary>
        private void Init()
        {
            // Temporary connection point object
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            // Temp guid object
            System.Guid tempGuid = new System.Guid(new byte[] { 174, 63, 53, 248, 221, 160, 215, 73, 
                                                                180, 244, 147, 1, 97, 42, 175, 246 });
            // Find the right connection point
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            // oh, Boy! We find it!!!
            m_ConnectionPoint = tempConnectionPoint;
            // Init event helpers array
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Each handler gets its own advised helper and cookie.
        /// </summary>
        public event Ponto4DLL.__ImportarArquivoTexto_ProgressoImportacaoEventHandler ProgressoImportacao
        {
            add
            {
                // Sink helper
                Ponto4DLL.__ImportarArquivoTexto_SinkHelper tempSinkHelper;
                // Cookie object
                int tempInteger;
                bool lockTaken = false;

                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // The connection point is created at first advising
                    if (m_ConnectionPoint == null) 
                        Init();

                    // Create sink helper
                    tempSinkHelper = new Ponto4DLL.__ImportarArquivoTexto_SinkHelper();
                    tempInteger = 0;
                    
                    // Advise the connection point of the sink helper
                    m_ConnectionPoint.Advise(tempSinkHelper, out tempInteger);

                    // setup sink helper
                    tempSinkHelper.m_dwCookie = tempInteger;
                    // Stored after Advise; progress fired in that window is dropped by the
                    // helper's null check.
                    tempSinkHelper.m_ProgressoImportacaoDelegate = value;

                    // Add sink helper
                    m_aEventSinkHelpers.Add(tempSinkHelper);
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }
            }            
            remove
            {
                // Temporary sink helper object
                int tempCount;
                Ponto4DLL.__ImportarArquivoTexto_SinkHelper tempSinkHelper;
                // loop integer
                int i;
                bool lockTaken = false;
                try
                {
                    // Enter to critical
                    System.Threading.Monitor.Enter(this, ref lockTaken);

                    // loop sink helpers in order to find specified helper
                    if (m_aEventSinkHelpers != null)
                    {
                        // With only one event here, a count of 1 means the last import-progress
                        // handler is being removed.
                        tempCount = m_aEventSinkHelpers.Count;

                        for (i = 0; i < tempCount; i++)
                        {
                            // Cast to sink helper
                            tempSinkHelper = (Ponto4DLL.__ImportarArquivoTexto_SinkHelper)m_aEventSinkHelpers[i];

                            // Compare sink helper delegate with specified event
                            if ((tempSinkHelper.m_ProgressoImportacaoDelegate != null) && tempSinkHelper.m_ProgressoImportacaoDelegate.Equals(value))
                            {
                                // Remove sink helper from our collection
                                m_aEventSinkHelpers.RemoveAt(i);

                                // Unadvise the sink helper from the connection point
                                m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

                                // Release connection point if this was the latest sink helpers
                                if (tempCount == 1)
                                {
                                    // Realease connection point object
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Free connection point reference
                                    m_ConnectionPoint = null;
                                    // Free event helpers collection
                                    m_aEventSinkHelpers = null;
                                }

                                break;
                            }
                        }
                    }
                }
                finally
                {
                    // Exit from critical
                    if (lockTaken)
                        System.Threading.Monitor.Exit(this);
                }               
            }
        }
        /// <summary>
        /// Only stores the container; no connection is made here.
        /// </summary>
        public __ImportarArquivoTexto_EventProvider(System.Object objParent)
        {
            // Retrieve connection point container interface
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objParent;
        }

        // Free all resources
        public void Dispose()
        {
            // Same explicit-finalize-then-suppress order as the other providers.
            Finalize();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Exposed to COM only through the event interface, and hidden from type library listings.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    sealed public class __Ponto4WebEnvioJustificativa_SinkHelper : Ponto4DLL.__Ponto4WebEnvioJustificativa
    {
        /// <summary>
        /// At most one of these two delegates is meant to be set per helper, like the other sink
        /// helpers.
        /// </summary>
        public Ponto4DLL.__Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler m_PreparaProgressoJustificativaDelegate;
        public Ponto4DLL.__Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler m_IncrementaProgressoJustificativaDelegate;
        public int m_dwCookie;
        /// <summary>
        /// Titulo and Mensagem are passed by value; a handler cannot return anything to the COM
        /// caller.
        /// </summary>
        public void PreparaProgressoJustificativa(string Titulo, string Mensagem)
        {
            if (m_PreparaProgressoJustificativaDelegate != null)
            {
                m_PreparaProgressoJustificativaDelegate.Invoke(Titulo, Mensagem);
                return;
            }
        } // PreparaProgressoJustificativa
        /// <summary>
        /// Takes no arguments, so each call stands for one step of progress.
        /// </summary>
        public void IncrementaProgressoJustificativa()
        {
            if (m_IncrementaProgressoJustificativaDelegate != null)
            {
                m_IncrementaProgressoJustificativaDelegate.Invoke();
                return;
            }
        } // IncrementaProgressoJustificativa
        /// <summary>
        /// Cookie starts at 0 and both delegates start null until an owner sets them.
        /// </summary>
        internal __Ponto4WebEnvioJustificativa_SinkHelper()
        {
            m_dwCookie = 0;
            m_PreparaProgressoJustificativaDelegate = null;
            m_IncrementaProgressoJustificativaDelegate = null;
        }
    }
}
