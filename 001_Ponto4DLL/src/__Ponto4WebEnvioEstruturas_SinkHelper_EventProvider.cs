/*
 * Forwards two COM structure-progress events, an increment and a prepare step with a message and
 * the last structure, to .NET delegates. Adding a handler finds the connection point if none is
 * held, advises a new sink helper that carries only that handler, and appends the sink to a list.
 * Removing a handler unadvises the first sink with an equal delegate, and releases the connection
 * point once the list had held only that sink. The list and the connection point are read and
 * changed only under a lock on the provider.
 */
namespace Ponto4DLL {
 using System;
 using System.Runtime.InteropServices;
 
 // __Ponto4WebEnvioEstruturas_SinkHelper - class which 'sinks' __Ponto4WebEnvioEstruturas events.
 //   This class gets instantiated by the __Ponto4WebEnvioEstruturas_EventProvider class.
 //   It provides hookup for individual event sinks and permits multicasting.
 [ClassInterfaceAttribute(ClassInterfaceType.None), TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
 public sealed class __Ponto4WebEnvioEstruturas_SinkHelper : __Ponto4WebEnvioEstruturas {
  /// <summary>
  /// Only one of the two is set per sink, by the add_ method that created it; calls for the other
  /// event stop at the null check.
  /// </summary>
  public __Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler m_IncrementaProgressoEstruturasDelegate;
  public __Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler m_PreparaProgressoEstruturasDelegate;
  
  /// <summary>
  /// Cookie from Advise, handed back to Unadvise when this sink's handler is removed or the
  /// provider is disposed.
  /// </summary>
  public int m_dwCookie;
  
  // Process each event method on the delegate if event != null
  public void IncrementaProgressoEstruturas() {
   if ((m_IncrementaProgressoEstruturasDelegate != null)) {
    m_IncrementaProgressoEstruturasDelegate();
   }
  }
  
  /// <summary>
  /// The message and last-structure strings reach the handler as received.
  /// </summary>
  public void PreparaProgressoEstruturas(string lpwMensagem, string lpwUltimaEstrutura) {
   if ((m_PreparaProgressoEstruturasDelegate != null)) {
    m_PreparaProgressoEstruturasDelegate(lpwMensagem, lpwUltimaEstrutura);
   }
  }
  /// <summary>
  /// The provider fills in the cookie and one delegate once Advise succeeds.
  /// </summary>
  internal __Ponto4WebEnvioEstruturas_SinkHelper() {
   m_dwCookie = 0;
   m_IncrementaProgressoEstruturasDelegate = null;
   m_PreparaProgressoEstruturasDelegate = null;
  }
 }
 
 //__Ponto4WebEnvioEstruturas_EventProvider - Provides __Ponto4WebEnvioEstruturas events to connection points monikers
 internal sealed class __Ponto4WebEnvioEstruturas_EventProvider : __Ponto4WebEnvioEstruturas_Event, IDisposable {
  /// <summary>
  /// Needed again by Init whenever a final remove has released the connection point.
  /// </summary>
  private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
  /// <summary>
  /// Sinks in the order added; null until the first add and after the last sink is removed.
  /// </summary>
  private System.Collections.ArrayList m_aEventSinkHelpers;
  private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
  private void Init() {
   System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
   // Queries the container for the connection point with this GUID and creates a new, empty sink
   // list.
   System.Guid g = new System.Guid(new byte[] {0x88, 0xc4, 0x29, 0xe6, 0xe7, 0x75, 0xfe, 0x46, 0x90, 0x6d, 0xb4, 0xb5, 0x7f, 0x8b, 0xf4, 0xb8});
   
   this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
   this.m_ConnectionPoint = tmp;
   this.m_aEventSinkHelpers = new System.Collections.ArrayList();
  }
  
  public void add_IncrementaProgressoEstruturas(__Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __Ponto4WebEnvioEstruturas_SinkHelper sink;
    int cookie;
    // The connection point is created on the first add, or on the first add after the last remove.
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __Ponto4WebEnvioEstruturas_SinkHelper();
    cookie = 0;
    // One Advise per handler, so each sink has its own cookie and removing one handler leaves the
    // others connected.
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_IncrementaProgressoEstruturasDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Stops at the first sink whose delegate equals h; if the same handler was added twice, the
  /// second registration stays until another remove.
  /// </summary>
  public void remove_IncrementaProgressoEstruturas(__Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __Ponto4WebEnvioEstruturas_SinkHelper sink;
    // Null before any add and after the last removal; then the call does nothing.
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__Ponto4WebEnvioEstruturas_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_IncrementaProgressoEstruturasDelegate != null) 
                  && sink.m_IncrementaProgressoEstruturasDelegate.Equals(h))) {
       this.m_aEventSinkHelpers.RemoveAt(index);
       this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
       // count is the size read before RemoveAt, so a value above 1 means at least one sink is
       // still advised. Example: three sinks, removing one sees count 3 and stops here with two
       // left.
       if ((count > 1)) {
        break;
       }
       // Only reached when the removed sink was the last one; clearing the fields makes the next
       // add_ run Init again.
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
  /// Same steps as the increment add, except that the new sink stores only the prepare delegate.
  /// </summary>
  public void add_PreparaProgressoEstruturas(__Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __Ponto4WebEnvioEstruturas_SinkHelper sink;
    int cookie;
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __Ponto4WebEnvioEstruturas_SinkHelper();
    cookie = 0;
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_PreparaProgressoEstruturasDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Sinks for the increment event never match here but are included in count, so the connection
  /// point stays while they exist.
  /// </summary>
  public void remove_PreparaProgressoEstruturas(__Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __Ponto4WebEnvioEstruturas_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__Ponto4WebEnvioEstruturas_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_PreparaProgressoEstruturasDelegate != null) 
                  && sink.m_PreparaProgressoEstruturasDelegate.Equals(h))) {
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
  /// Only casts the source, which throws InvalidCastException if it is not an
  /// IConnectionPointContainer; the lookup waits for the first add_.
  /// </summary>
  public __Ponto4WebEnvioEstruturas_EventProvider(object source) {
   m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)source);
  }
  /// <summary>
  /// Unadvises every sink still advised and releases the connection point, then suppresses
  /// finalization.
  /// </summary>
  public void Dispose() {
   // The lambda reads the cookie the cleanup routine needs for each sink.
   EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebEnvioEstruturas_SinkHelper sink) => sink.m_dwCookie);
   System.GC.SuppressFinalize(this);
  }
 }
}
