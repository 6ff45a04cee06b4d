/*
 * Routes three COM events from an equipment source to .NET delegates: a progress report with a
 * process type, a current value and a total; a state change; and a notice carrying rejected
 * offline records. The provider casts its source to a connection point container and finds the
 * connection point the first time a handler is added. Each add advises a new sink helper that
 * holds just that handler, and records its cookie in a shared list. Each remove unadvises the
 * first sink whose delegate equals the handler, and releases the connection point when no sink is
 * left. Every add and remove locks on the provider.
 */
namespace Ponto4DLL {
 using System;
 using System.Runtime.InteropServices;
 
 // __clsEQUIPAMENTO_SinkHelper - class which 'sinks' __clsEQUIPAMENTO events.
 //   This class gets instantiated by the __clsEQUIPAMENTO_EventProvider class.
 //   It provides hookup for individual event sinks and permits multicasting.
 [ClassInterfaceAttribute(ClassInterfaceType.None), TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
 public sealed class __clsEQUIPAMENTO_SinkHelper : __clsEQUIPAMENTO {
  /// <summary>
  /// At most one of these three delegates is set per sink, by the add_ method that created it; the
  /// forwarding methods for the other events see null and return.
  /// </summary>
  public __clsEQUIPAMENTO_ProcessoEventHandler m_ProcessoDelegate;
  public __clsEQUIPAMENTO_MudaEstadoEventHandler m_MudaEstadoDelegate;
  public __clsEQUIPAMENTO_TemRejeitadosEventHandler m_TemRejeitadosDelegate;
  
  /// <summary>
  /// Advise cookie that identifies this sink when it is unadvised in remove_ or Dispose.
  /// </summary>
  public int m_dwCookie;
  
  // Process each event method on the delegate if event != null
  public void Processo(ref Ponto4DLL.TipoProcessoEquipamento tipoProcesso, ref int valorAtual, ref int valorTotal) {
   if ((m_ProcessoDelegate != null)) {
    m_ProcessoDelegate(ref tipoProcesso, ref valorAtual, ref valorTotal);
   }
  }
  
  /// <summary>
  /// The state value is passed to the handler as received.
  /// </summary>
  public void MudaEstado(Ponto4DLL.TipoEstadoEquipamento estado) {
   if ((m_MudaEstadoDelegate != null)) {
    m_MudaEstadoDelegate(estado);
   }
  }
  
  /// <summary>
  /// The records object is handed to the handler as the same reference.
  /// </summary>
  public void TemRejeitados(clsREGS_OFFLINE registros) {
   if ((m_TemRejeitadosDelegate != null)) {
    m_TemRejeitadosDelegate(registros);
   }
  }
  /// <summary>
  /// The provider sets the cookie and exactly one delegate after advising.
  /// </summary>
  internal __clsEQUIPAMENTO_SinkHelper() {
   m_dwCookie = 0;
   m_ProcessoDelegate = null;
   m_MudaEstadoDelegate = null;
   m_TemRejeitadosDelegate = null;
  }
 }
 
 //__clsEQUIPAMENTO_EventProvider - Provides __clsEQUIPAMENTO events to connection points monikers
 internal sealed class __clsEQUIPAMENTO_EventProvider : __clsEQUIPAMENTO_Event, IDisposable {
  /// <summary>
  /// Kept for later Init calls, which run again after a final remove has released the connection
  /// point.
  /// </summary>
  private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
  /// <summary>
  /// One sink per added handler of any of the three events; null before the first add and after the
  /// last sink is removed.
  /// </summary>
  private System.Collections.ArrayList m_aEventSinkHelpers;
  private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
  private void Init() {
   System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
   // Asks the container for the connection point matching this GUID, then creates a new, empty
   // sink list.
   System.Guid g = new System.Guid(new byte[] {0xa, 0x91, 0xab, 0x55, 0x1a, 0xf, 0x1d, 0x49, 0xab, 0x9b, 0x47, 0xf4, 0x4f, 0x94, 0x95, 0x1e});
   
   this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
   this.m_ConnectionPoint = tmp;
   this.m_aEventSinkHelpers = new System.Collections.ArrayList();
  }
  
  public void add_Processo(__clsEQUIPAMENTO_ProcessoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __clsEQUIPAMENTO_SinkHelper sink;
    int cookie;
    // Lazy lookup: runs on the first add and after the connection point has been released.
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __clsEQUIPAMENTO_SinkHelper();
    cookie = 0;
    // The sink starts receiving calls at Advise; until its delegate is stored a few lines later,
    // those calls forward nothing.
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_ProcessoDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Removes a single registration: the loop ends at the first sink whose delegate equals h. An
  /// unknown handler, or a null list, leaves everything as it was.
  /// </summary>
  public void remove_Processo(__clsEQUIPAMENTO_ProcessoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __clsEQUIPAMENTO_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__clsEQUIPAMENTO_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_ProcessoDelegate != null) 
                  && sink.m_ProcessoDelegate.Equals(h))) {
       this.m_aEventSinkHelpers.RemoveAt(index);
       this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
       // count was taken before RemoveAt, and it includes sinks for all three events. Example: one
       // Processo, one MudaEstado and one TemRejeitados handler give count 3, so removing the
       // Processo handler keeps the connection point.
       if ((count > 1)) {
        break;
       }
       // No sinks remain: the connection point is released and both fields are cleared, so the
       // next add_ starts over with Init.
       System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
       this.m_ConnectionPoint = null;
       this.m_aEventSinkHelpers = null;
       break;
      }
      index = (index + 1);
     }
    }
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Same steps as add_Processo, but the new sink stores only the state-change delegate.
  /// </summary>
  public void add_MudaEstado(__clsEQUIPAMENTO_MudaEstadoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __clsEQUIPAMENTO_SinkHelper sink;
    int cookie;
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __clsEQUIPAMENTO_SinkHelper();
    cookie = 0;
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_MudaEstadoDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Matches on the state-change delegate; sinks for the other two events are skipped but keep
  /// count above 1.
  /// </summary>
  public void remove_MudaEstado(__clsEQUIPAMENTO_MudaEstadoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __clsEQUIPAMENTO_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__clsEQUIPAMENTO_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_MudaEstadoDelegate != null) 
                  && sink.m_MudaEstadoDelegate.Equals(h))) {
       this.m_aEventSinkHelpers.RemoveAt(index);
       this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
       if ((count > 1)) {
        break;
       }
       System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
       this.m_ConnectionPoint = null;
       this.m_aEventSinkHelpers = null;
       break;
      }
      index = (index + 1);
     }
    }
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Same steps as the other adds, storing only the rejected-records delegate on the new sink.
  /// </summary>
  public void add_TemRejeitados(__clsEQUIPAMENTO_TemRejeitadosEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __clsEQUIPAMENTO_SinkHelper sink;
    int cookie;
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __clsEQUIPAMENTO_SinkHelper();
    cookie = 0;
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_TemRejeitadosDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Matches on the rejected-records delegate. The connection point is released only if this sink
  /// was the only one in the list.
  /// </summary>
  public void remove_TemRejeitados(__clsEQUIPAMENTO_TemRejeitadosEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __clsEQUIPAMENTO_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__clsEQUIPAMENTO_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_TemRejeitadosDelegate != null) 
                  && sink.m_TemRejeitadosDelegate.Equals(h))) {
       this.m_aEventSinkHelpers.RemoveAt(index);
       this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
       if ((count > 1)) {
        break;
       }
       System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
       this.m_ConnectionPoint = null;
       this.m_aEventSinkHelpers = null;
       break;
      }
      index = (index + 1);
     }
    }
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// The cast throws InvalidCastException when source is not an IConnectionPointContainer; no sink
  /// is advised until an add_ call.
  /// </summary>
  public __clsEQUIPAMENTO_EventProvider(object source) {
   m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)source);
  }
  /// <summary>
  /// Unadvises every sink still advised and releases the connection point, then suppresses
  /// finalization.
  /// </summary>
  public void Dispose() {
   // The lambda supplies each remaining sink's cookie to the cleanup routine.
   EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__clsEQUIPAMENTO_SinkHelper sink) => sink.m_dwCookie);
   System.GC.SuppressFinalize(this);
  }
 }
}
