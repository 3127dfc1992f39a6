/*
 * Connects COM connection-point events to .NET delegates. The provider is built around a
 * connection-point container and finds the connection point lazily on the first handler added.
 * Each added handler gets its own sink helper, registered with Advise, whose cookie is kept for
 * Unadvise. Removing the last sink, or calling Dispose, releases the connection point, so a later
 * add runs Init again. The second class is a sink with twelve delegate fields: each callback
 * passes its arguments to its delegate when one is set and otherwise drops the event.
 */
namespace FXServer {
/// <summary>
/// Implements the event interface by hand, keeping one sink per subscribed handler in a list that
/// all operations guard with the monitor on this.
/// </summary>
internal sealed class IDReadSpindleCompleteEvents_EventProvider : IDReadSpindleCompleteEvents_Event, System.IDisposable {
 /// <summary>
 /// Set only by the constructor and used only by Init to look up the connection point.
 /// </summary>
 private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
 /// <summary>
 /// Holds one sink per handler of either event kind. It is null until Init runs and set back to
 /// null when the last sink is removed or on cleanup.
 /// </summary>
 private System.Collections.ArrayList m_aEventSinkHelpers;
 /// <summary>
 /// Null means not connected; the add methods test it to decide whether Init must run first.
 /// </summary>
 private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
 /// <summary>
 /// Runs under the caller's lock, so a connection point is looked up once per connected period and
 /// the sink list starts empty.
 /// </summary>
 private void Init() {
  System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint=null;
  System.Guid guid;
  // These 16 bytes form the interface identifier of the event source that FindConnectionPoint
  // looks up.
  byte[] guidBytes=new byte[16];
  guidBytes[0]=161;
  guidBytes[1]=70;
  guidBytes[2]=124;
  guidBytes[3]=130;
  guidBytes[4]=73;
  guidBytes[5]=108;
  guidBytes[6]=8;
  guidBytes[7]=66;
  guidBytes[8]=162;
  guidBytes[9]=61;
  guidBytes[10]=21;
  guidBytes[11]=122;
  guidBytes[12]=105;
  guidBytes[13]=36;
  guidBytes[14]=253;
  guidBytes[15]=21;
  guid=new System.Guid(guidBytes);
  m_ConnectionPointContainer.FindConnectionPoint(ref guid,out connectionPoint);
  m_ConnectionPoint=connectionPoint;
  m_aEventSinkHelpers=new System.Collections.ArrayList();
 }
 public void add_ValueChanged(IDReadSpindleCompleteEvents_ValueChangedEventHandler handler) {
  // Uses the same monitor as lock(this) in Cleanup, so add, remove and Cleanup never interleave.
  System.Threading.Monitor.Enter(this);
  try {
   if(m_ConnectionPoint==null){
    Init();
   }
   IDReadSpindleCompleteEvents_SinkHelper sinkHelper=new IDReadSpindleCompleteEvents_SinkHelper();
   int cookie=0;
   // The cookie returned here is the only handle for this subscription; remove and Cleanup pass it
   // back to Unadvise.
   m_ConnectionPoint.Advise(sinkHelper,out cookie);
   sinkHelper.m_dwCookie=cookie;
   sinkHelper.m_ValueChangedDelegate=handler;
   // Adding the same handler twice creates two sinks and two subscriptions, and each needs its own
   // remove.
   m_aEventSinkHelpers.Add(sinkHelper);
  } finally {
   System.Threading.Monitor.Exit(this);
  }
 }
 public void remove_ValueChanged(IDReadSpindleCompleteEvents_ValueChangedEventHandler handler) {
  System.Threading.Monitor.Enter(this);
  try {
   // A null list means nothing is subscribed or the provider was cleaned up, so removal does
   // nothing. A handler that was never added also falls through without effect.
   if(m_aEventSinkHelpers!=null){
    int count=m_aEventSinkHelpers.Count;
    int index=0;
    if(0<count){
     do {
     IDReadSpindleCompleteEvents_SinkHelper sinkHelper=(IDReadSpindleCompleteEvents_SinkHelper)m_aEventSinkHelpers[index];
     // Delegate equality compares target and method, and the loop stops after the first match, so
     // only one subscription goes per call.
     if(sinkHelper.m_ValueChangedDelegate!=null&&sinkHelper.m_ValueChangedDelegate.Equals(handler)){
      m_aEventSinkHelpers.RemoveAt(index);
      m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
      // count was read before RemoveAt, so a value above 1 means other sinks remain and the
      // connection point stays. Example: after two adds, the first remove sees 2 and stops here,
      // and the second sees 1 and releases.
      if(count>1){
       break;
      }
      // The last sink is gone, so the runtime wrapper is released and both fields are cleared; the
      // next add re-runs Init.
      if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
          System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
      m_ConnectionPoint=null;
      m_aEventSinkHelpers=null;
      break;
     }
     index++;
     }while (index<count);
    }
   }
  } finally {
   System.Threading.Monitor.Exit(this);
  }
 }
 /// <summary>
 /// Same as add_ValueChanged, but the handler goes into the sink's ValueChanged2 field.
 /// </summary>
 public void add_ValueChanged2(IDReadSpindleCompleteEvents_ValueChanged2EventHandler handler) {
  System.Threading.Monitor.Enter(this);
  try {
   if(m_ConnectionPoint==null){
    Init();
   }
   IDReadSpindleCompleteEvents_SinkHelper sinkHelper=new IDReadSpindleCompleteEvents_SinkHelper();
   int cookie=0;
   m_ConnectionPoint.Advise(sinkHelper,out cookie);
   sinkHelper.m_dwCookie=cookie;
   sinkHelper.m_ValueChanged2Delegate=handler;
   m_aEventSinkHelpers.Add(sinkHelper);
  } finally {
   System.Threading.Monitor.Exit(this);
  }
 }
 /// <summary>
 /// Matches on the ValueChanged2 field. Sinks of both kinds share one list, so with one handler of
 /// each kind, removing this one sees count 2 and keeps the connection.
 /// </summary>
 public void remove_ValueChanged2(IDReadSpindleCompleteEvents_ValueChanged2EventHandler handler) {
  System.Threading.Monitor.Enter(this);
  try {
   if(m_aEventSinkHelpers!=null){
    int count=m_aEventSinkHelpers.Count;
    int index=0;
    if(0<count){
     do {
     IDReadSpindleCompleteEvents_SinkHelper sinkHelper=(IDReadSpindleCompleteEvents_SinkHelper)m_aEventSinkHelpers[index];
     if(sinkHelper.m_ValueChanged2Delegate!=null&&sinkHelper.m_ValueChanged2Delegate.Equals(handler)){
      m_aEventSinkHelpers.RemoveAt(index);
      m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
      if(count>1){
       break;
      }
      if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
          System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
      m_ConnectionPoint=null;
      m_aEventSinkHelpers=null;
      break;
     }
     index++;
     }while (index<count);
    }
   }
  } finally {
   System.Threading.Monitor.Exit(this);
  }
 }
 /// <summary>
 /// Only stores the container. No COM call is made until the first handler is added. A value that
 /// does not implement IConnectionPointContainer fails the cast here.
 /// </summary>
 public IDReadSpindleCompleteEvents_EventProvider(object connectionPointContainer) : base() {
  m_ConnectionPointContainer=(System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)connectionPointContainer;
 }
 /// <summary>
 /// Explicit interface events route += and -= to the public add_ and remove_ methods.
 /// </summary>
 event IDReadSpindleCompleteEvents_ValueChangedEventHandler IDReadSpindleCompleteEvents_Event.ValueChanged
 {
  add { this.add_ValueChanged(value); }
  remove { this.remove_ValueChanged(value); }
 }

 event IDReadSpindleCompleteEvents_ValueChanged2EventHandler IDReadSpindleCompleteEvents_Event.ValueChanged2
 {
  add { this.add_ValueChanged2(value); }
  remove { this.remove_ValueChanged2(value); }
 }

 /// <summary>
 /// Unadvises every remaining sink before releasing the connection point. When nothing was ever
 /// connected, it returns at once.
 /// </summary>
 private void Cleanup()
 {
  lock (this)
  {
   if (this.m_ConnectionPoint == null)
    return;
   foreach (IDReadSpindleCompleteEvents_SinkHelper helper in this.m_aEventSinkHelpers)
    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
   if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
   this.m_ConnectionPoint = null;
   this.m_aEventSinkHelpers = null;
  }
 }

 /// <summary>
 /// Removes every subscription, whatever handlers are still attached.
 /// </summary>
 public void Dispose() {
  Cleanup();
  System.GC.SuppressFinalize(this);
 }
}
/// <summary>
/// Exposes no class interface to COM and hides the type in type library browsers, so callers reach
/// it only through the events interface.
/// </summary>
[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None),
System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
public sealed class IDPlcApplicationEvents_SinkHelper : IDPlcApplicationEvents {
 /// <summary>
 /// One public field per callback, set by whoever creates the sink; each sink normally has just one
 /// of them non-null.
 /// </summary>
 public IDPlcApplicationEvents_ApplicationListReadEventHandler m_ApplicationListReadDelegate;
 public IDPlcApplicationEvents_ApplicationInfoReadEventHandler m_ApplicationInfoReadDelegate;
 public IDPlcApplicationEvents_ApplicationStatusReadEventHandler m_ApplicationStatusReadDelegate;
 public IDPlcApplicationEvents_ApplicationStatusWrittenEventHandler m_ApplicationStatusWrittenDelegate;
 public IDPlcApplicationEvents_ResetApplicationWrittenEventHandler m_ResetApplicationWrittenDelegate;
 public IDPlcApplicationEvents_ReloadBootApplicationWrittenEventHandler m_ReloadBootApplicationWrittenDelegate;
 public IDPlcApplicationEvents_RegisterBootApplicationWrittenEventHandler m_RegisterBootApplicationWrittenDelegate;
 public IDPlcApplicationEvents_SaveRetainsCompletedEventHandler m_SaveRetainsCompletedDelegate;
 public IDPlcApplicationEvents_RestoreRetainsCompletedEventHandler m_RestoreRetainsCompletedDelegate;
 public IDPlcApplicationEvents_ResetApplicationAndRunWrittenEventHandler m_ResetApplicationAndRunWrittenDelegate;
 public IDPlcApplicationEvents_ResetOriginDeviceWrittenEventHandler m_ResetOriginDeviceWrittenDelegate;
 public IDPlcApplicationEvents_NCKNVRAMClearedEventHandler m_NCKNVRAMClearedDelegate;
 /// <summary>
 /// Cookie from Advise, kept so the subscription can later be unadvised.
 /// </summary>
 public int m_dwCookie;
 /// <summary>
 /// Each callback forwards its arguments unchanged when its delegate is set; with no delegate the
 /// event is dropped.
 /// </summary>
 public void ApplicationListRead(int handle,object value,int result) {
  if(m_ApplicationListReadDelegate!=null){
   m_ApplicationListReadDelegate(handle,value,result);
   return;
  }
 }
 public void ApplicationInfoRead(int handle,object value,int result) {
  if(m_ApplicationInfoReadDelegate!=null) {
   m_ApplicationInfoReadDelegate(handle,value,result);
   return;
  }
 }
 public void ApplicationStatusRead(int handle,int value,int result) {
  if(m_ApplicationStatusReadDelegate!=null) {
   m_ApplicationStatusReadDelegate(handle,value,result);
   return;
  }
 }
 public void ApplicationStatusWritten(int handle,int result) {
  if(m_ApplicationStatusWrittenDelegate!=null) {
   m_ApplicationStatusWrittenDelegate(handle,result);
   return;
  }
 }
 public void ResetApplicationWritten(int handle,int result) {
  if(m_ResetApplicationWrittenDelegate!=null) {
   m_ResetApplicationWrittenDelegate(handle,result);
   return;
  }
 }
 public void ReloadBootApplicationWritten(int handle,int result) {
  if(m_ReloadBootApplicationWrittenDelegate!=null) {
   m_ReloadBootApplicationWrittenDelegate(handle,result);
   return;
  }
 }
 public void RegisterBootApplicationWritten(int handle,int result) {
  if(m_RegisterBootApplicationWrittenDelegate!=null) {
   m_RegisterBootApplicationWrittenDelegate(handle,result);
   return;
  }
 }
 public void SaveRetainsCompleted(int handle,int result) {
  if(m_SaveRetainsCompletedDelegate!=null) {
   m_SaveRetainsCompletedDelegate(handle,result);
   return;
  }
 }
 public void RestoreRetainsCompleted(int handle,int result) {
  if(m_RestoreRetainsCompletedDelegate!=null) {
   m_RestoreRetainsCompletedDelegate(handle,result);
   return;
  }
 }
 public void ResetApplicationAndRunWritten(int handle,int value,int result) {
  if(m_ResetApplicationAndRunWrittenDelegate!=null) {
   m_ResetApplicationAndRunWrittenDelegate(handle,value,result);
   return;
  }
 }
 public void ResetOriginDeviceWritten(int handle,int result) {
  if(m_ResetOriginDeviceWrittenDelegate!=null) {
   m_ResetOriginDeviceWrittenDelegate(handle,result);
   return;
  }
 }
 /// <summary>
 /// This callback alone carries a short value; the others pass int or object.
 /// </summary>
 public void NCKNVRAMCleared(int handle,short value,int result) {
  if(m_NCKNVRAMClearedDelegate!=null) {
   m_NCKNVRAMClearedDelegate(handle,value,result);
   return;
  }
 }
 /// <summary>
 /// Internal, so only code in this assembly can create sinks. Every delegate starts null and the
 /// cookie at 0 until Advise supplies one.
 /// </summary>
 internal IDPlcApplicationEvents_SinkHelper() {
  m_dwCookie=0;
  m_ApplicationListReadDelegate=null;
  m_ApplicationInfoReadDelegate=null;
  m_ApplicationStatusReadDelegate=null;
  m_ApplicationStatusWrittenDelegate=null;
  m_ResetApplicationWrittenDelegate=null;
  m_ReloadBootApplicationWrittenDelegate=null;
  m_RegisterBootApplicationWrittenDelegate=null;
  m_SaveRetainsCompletedDelegate=null;
  m_RestoreRetainsCompletedDelegate=null;
  m_ResetApplicationAndRunWrittenDelegate=null;
  m_ResetOriginDeviceWrittenDelegate=null;
  m_NCKNVRAMClearedDelegate=null;
 }
}
}
