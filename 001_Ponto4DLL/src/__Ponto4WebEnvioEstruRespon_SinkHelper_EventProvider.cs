/*
 * Routes two COM progress events for responsible structures to .NET delegates: an increment with
 * no arguments, and a prepare step that carries a message and the last structure. The provider
 * wraps a connection point container. It finds the connection point only when the first handler is
 * added, and drops it again when the last sink is removed. Every added handler gets its own sink
 * helper with its own advise cookie, kept in a list that remove_ searches by delegate equality.
 * All adds and removes lock on the provider instance, which guards the shared list and connection
 * point fields.
 */
namespace Ponto4DLL {
 using System;
 using System.Runtime.InteropServices;
 
 // __Ponto4WebEnvioEstruRespon_SinkHelper - class which 'sinks' __Ponto4WebEnvioEstruRespon events.
 //   This class gets instantiated by the __Ponto4WebEnvioEstruRespon_EventProvider class.
 //   It provides hookup for individual event sinks and permits multicasting.
 [ClassInterfaceAttribute(ClassInterfaceType.None), TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
 public sealed class __Ponto4WebEnvioEstruRespon_SinkHelper : __Ponto4WebEnvioEstruRespon {
  /// <summary>
  /// A sink holds just one of these delegates, set by the add_ method that created it; the
  /// forwarding method for the other event finds null and returns.
  /// </summary>
  public __Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler m_IncrementaProgressoEstruturasResponsaveisDelegate;
  public __Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler m_PreparaProgressoEstruturasResponsaveisDelegate;
  
  /// <summary>
  /// Advise cookie for this sink, used when it is unadvised.
  /// </summary>
  public int m_dwCookie;
  
  // Process each event method on the delegate if event != null
  public void IncrementaProgressoEstruturasResponsaveis() {
   if ((m_IncrementaProgressoEstruturasResponsaveisDelegate != null)) {
    m_IncrementaProgressoEstruturasResponsaveisDelegate();
   }
  }
  
  /// <summary>
  /// The two strings are passed to the handler unchanged.
  /// </summary>
  public void PreparaProgressoEstruturasResponsaveis(string lpwMensagem, string lpwUltimaEstrutura) {
   if ((m_PreparaProgressoEstruturasResponsaveisDelegate != null)) {
    m_PreparaProgressoEstruturasResponsaveisDelegate(lpwMensagem, lpwUltimaEstrutura);
   }
  }
  /// <summary>
  /// Fields start empty; the provider sets the cookie and one delegate after advising the sink.
  /// </summary>
  internal __Ponto4WebEnvioEstruRespon_SinkHelper() {
   m_dwCookie = 0;
   m_IncrementaProgressoEstruturasResponsaveisDelegate = null;
   m_PreparaProgressoEstruturasResponsaveisDelegate = null;
  }
 }
 
 //__Ponto4WebEnvioEstruRespon_EventProvider - Provides __Ponto4WebEnvioEstruRespon events to connection points monikers
 internal sealed class __Ponto4WebEnvioEstruRespon_EventProvider : __Ponto4WebEnvioEstruRespon_Event, IDisposable {
  /// <summary>
  /// Source object cast once in the constructor; Init queries it each time the connection point has
  /// to be found again.
  /// </summary>
  private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
  /// <summary>
  /// Sinks in the order they were added; null before the first add and after the last sink is
  /// removed.
  /// </summary>
  private System.Collections.ArrayList m_aEventSinkHelpers;
  private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
  private void Init() {
   System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
   // Looks up the connection point for this GUID and resets the sink list; it runs only when
   // m_ConnectionPoint is null.
   System.Guid g = new System.Guid(new byte[] {0x1d, 0xf7, 0xcb, 0xa7, 0x3d, 0x76, 0x66, 0x4a, 0xad, 0xb5, 0x6c, 0x90, 0x90, 0xba, 0xd8, 0xd3});
   
   this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
   this.m_ConnectionPoint = tmp;
   this.m_aEventSinkHelpers = new System.Collections.ArrayList();
  }
  
  public void add_IncrementaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __Ponto4WebEnvioEstruRespon_SinkHelper sink;
    int cookie;
    // Runs Init on the first add and on the first add after everything has been removed.
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __Ponto4WebEnvioEstruRespon_SinkHelper();
    cookie = 0;
    // The COM source now calls this sink; its delegate is stored just after, so until then it
    // forwards nothing.
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_IncrementaProgressoEstruturasResponsaveisDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// The scan stops at the first equal delegate, so one call removes one registration. An unknown
  /// handler, or a list still null, leaves the state as it is.
  /// </summary>
  public void remove_IncrementaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __Ponto4WebEnvioEstruRespon_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__Ponto4WebEnvioEstruRespon_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_IncrementaProgressoEstruturasResponsaveisDelegate != null) 
                  && sink.m_IncrementaProgressoEstruturasResponsaveisDelegate.Equals(h))) {
       this.m_aEventSinkHelpers.RemoveAt(index);
       this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
       // count is the size before RemoveAt. Example: one increment handler and one prepare handler
       // give count 2, so removing the increment handler keeps the connection point for the other.
       if ((count > 1)) {
        break;
       }
       // The last sink is gone: the connection point is released and both fields are set to null,
       // so a later add starts over through Init.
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
  /// Same flow as the increment add, storing only the prepare delegate on the new sink.
  /// </summary>
  public void add_PreparaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __Ponto4WebEnvioEstruRespon_SinkHelper sink;
    int cookie;
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __Ponto4WebEnvioEstruRespon_SinkHelper();
    cookie = 0;
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_PreparaProgressoEstruturasResponsaveisDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Matches on the prepare delegate; sinks holding only the increment delegate are passed over but
  /// keep count above 1.
  /// </summary>
  public void remove_PreparaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __Ponto4WebEnvioEstruRespon_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__Ponto4WebEnvioEstruRespon_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_PreparaProgressoEstruturasResponsaveisDelegate != null) 
                  && sink.m_PreparaProgressoEstruturasResponsaveisDelegate.Equals(h))) {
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
  /// Casting fails with InvalidCastException if source is not an IConnectionPointContainer; nothing
  /// is advised yet.
  /// </summary>
  public __Ponto4WebEnvioEstruRespon_EventProvider(object source) {
   m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)source);
  }
  /// <summary>
  /// Unadvises every sink still advised and releases the connection point, then suppresses
  /// finalization.
  /// </summary>
  public void Dispose() {
   // The lambda gives the cleanup routine each sink's cookie to unadvise.
   EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebEnvioEstruRespon_SinkHelper sink) => sink.m_dwCookie);
   System.GC.SuppressFinalize(this);
  }
 }
}
