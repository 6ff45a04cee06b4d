/*
 * Connects a COM connection point to .NET delegates for two progress callbacks: one prepares
 * progress with a message and a last-calculation string, and one increments it. Each add_ call
 * looks up the connection point on first use, creates a new sink helper, advises it and stores it
 * in a shared list. Each remove_ call finds the first sink whose delegate equals the handler and
 * unadvises it by its cookie; if that was the only sink, it also releases the connection point.
 * Adds and removes lock on the provider, so the list and the connection point change together.
 */
namespace Ponto4DLL {
 using System;
 using System.Runtime.InteropServices;
 
 // __Ponto4WebEnvioCalculos_SinkHelper - class which 'sinks' __Ponto4WebEnvioCalculos events.
 //   This class gets instantiated by the __Ponto4WebEnvioCalculos_EventProvider class.
 //   It provides hookup for individual event sinks and permits multicasting.
 [ClassInterfaceAttribute(ClassInterfaceType.None), TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
 public sealed class __Ponto4WebEnvioCalculos_SinkHelper : __Ponto4WebEnvioCalculos {
  /// <summary>
  /// Each sink has only one of these two delegates set, by whichever add_ method created it; the
  /// other stays null, so the other event does nothing on this sink.
  /// </summary>
  public __Ponto4WebEnvioCalculos_PreparaProgressoCalculoEventHandler m_PreparaProgressoCalculoDelegate;
  public __Ponto4WebEnvioCalculos_IncrementaProgressoCalculoEventHandler m_IncrementaProgressoCalculoDelegate;
  
  /// <summary>
  /// Cookie returned by Advise; remove_ and Dispose pass it back to identify this sink when
  /// unadvising.
  /// </summary>
  public int m_dwCookie;
  
  // Process each event method on the delegate if event != null
  public void PreparaProgressoCalculo(string StrMensagem, string StrUltimoCalculo) {
   if ((m_PreparaProgressoCalculoDelegate != null)) {
    m_PreparaProgressoCalculoDelegate(StrMensagem, StrUltimoCalculo);
   }
  }
  
  public void IncrementaProgressoCalculo() {
   if ((m_IncrementaProgressoCalculoDelegate != null)) {
    m_IncrementaProgressoCalculoDelegate();
   }
  }
  /// <summary>
  /// Only the provider creates sinks; the cookie and delegate are filled in right after Advise.
  /// </summary>
  internal __Ponto4WebEnvioCalculos_SinkHelper() {
   m_dwCookie = 0;
   m_PreparaProgressoCalculoDelegate = null;
   m_IncrementaProgressoCalculoDelegate = null;
  }
 }
 
 //__Ponto4WebEnvioCalculos_EventProvider - Provides __Ponto4WebEnvioCalculos events to connection points monikers
 internal sealed class __Ponto4WebEnvioCalculos_EventProvider : __Ponto4WebEnvioCalculos_Event, IDisposable {
  /// <summary>
  /// Kept from the constructor so Init can look up the connection point again after a final remove
  /// has released it.
  /// </summary>
  private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
  /// <summary>
  /// One entry per added handler, in the order added; null until the first add and null again after
  /// the last sink is removed.
  /// </summary>
  private System.Collections.ArrayList m_aEventSinkHelpers;
  private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
  private void Init() {
   System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
   // Asks the container for the connection point matching this GUID, then starts an empty sink
   // list; it is only called while m_ConnectionPoint is null.
   System.Guid g = new System.Guid(new byte[] {0xb1, 0x19, 0x12, 0x8d, 0x1c, 0x43, 0x8c, 0x44, 0xb5, 0x27, 0x4d, 0xf3, 0x72, 0xa3, 0x47, 0xe});
   
   this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
   this.m_ConnectionPoint = tmp;
   this.m_aEventSinkHelpers = new System.Collections.ArrayList();
  }
  
  public void add_PreparaProgressoCalculo(__Ponto4WebEnvioCalculos_PreparaProgressoCalculoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __Ponto4WebEnvioCalculos_SinkHelper sink;
    int cookie;
    // The first add, or the first add after the last remove, runs Init.
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __Ponto4WebEnvioCalculos_SinkHelper();
    cookie = 0;
    // The sink is advised before its delegate is stored, so until the next lines run its
    // forwarding methods see null and do nothing.
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_PreparaProgressoCalculoDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Removes one registration only, because the loop stops at the first sink whose delegate equals
  /// h; a handler added twice needs two removes. A handler never added, or a call before any add,
  /// changes nothing.
  /// </summary>
  public void remove_PreparaProgressoCalculo(__Ponto4WebEnvioCalculos_PreparaProgressoCalculoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __Ponto4WebEnvioCalculos_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__Ponto4WebEnvioCalculos_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_PreparaProgressoCalculoDelegate != null) 
                  && sink.m_PreparaProgressoCalculoDelegate.Equals(h))) {
       this.m_aEventSinkHelpers.RemoveAt(index);
       this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
       // count was read before RemoveAt, so count > 1 means other sinks remain and the connection
       // point is kept. Example: after two adds, removing the first sees count 2 and stops here;
       // removing the second sees count 1 and falls through.
       if ((count > 1)) {
        break;
       }
       // With no sink left, the connection point is released and both fields are cleared, so the
       // next add_ runs Init again.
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
  /// Same steps as add_PreparaProgressoCalculo, but the new sink carries only the increment
  /// delegate.
  /// </summary>
  public void add_IncrementaProgressoCalculo(__Ponto4WebEnvioCalculos_IncrementaProgressoCalculoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    __Ponto4WebEnvioCalculos_SinkHelper sink;
    int cookie;
    if ((this.m_ConnectionPoint == null)) {
     this.Init();
    }
    sink = new __Ponto4WebEnvioCalculos_SinkHelper();
    cookie = 0;
    this.m_ConnectionPoint.Advise(sink, out cookie);
    sink.m_dwCookie = cookie;
    sink.m_IncrementaProgressoCalculoDelegate = h;
    this.m_aEventSinkHelpers.Add(sink);
   }
   finally {
    System.Threading.Monitor.Exit(this);
   }
  }
  
  /// <summary>
  /// Matches on the increment delegate; sinks for the other event are skipped but still counted, so
  /// the connection point stays while any of them remain.
  /// </summary>
  public void remove_IncrementaProgressoCalculo(__Ponto4WebEnvioCalculos_IncrementaProgressoCalculoEventHandler h) {
   try {
    System.Threading.Monitor.Enter(this);
    int count;
    int index;
    __Ponto4WebEnvioCalculos_SinkHelper sink;
    if ((this.m_aEventSinkHelpers != null)) {
     count = this.m_aEventSinkHelpers.Count;
     index = 0;
     for (
     ; (index < count); 
     ) {
      sink = ((__Ponto4WebEnvioCalculos_SinkHelper) (this.m_aEventSinkHelpers[index]));
      if (((sink.m_IncrementaProgressoCalculoDelegate != null) 
                  && sink.m_IncrementaProgressoCalculoDelegate.Equals(h))) {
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
  /// A source that does not implement IConnectionPointContainer throws InvalidCastException here;
  /// no connection point is looked up until the first add_.
  /// </summary>
  public __Ponto4WebEnvioCalculos_EventProvider(object source) {
   m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)source);
  }
  /// <summary>
  /// Unadvises every sink still advised and releases the connection point, then suppresses
  /// finalization.
  /// </summary>
  public void Dispose() {
   // The lambda tells the shared cleanup routine how to read each sink's cookie.
   EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebEnvioCalculos_SinkHelper sink) => sink.m_dwCookie);
   System.GC.SuppressFinalize(this);
  }
 }
}
