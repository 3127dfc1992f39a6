/*
 * Exposes events raised by a COM object as ordinary .NET events by bridging each subscription to a
 * COM connection point. The connection point is looked up lazily from the container passed to the
 * constructor when a handler is first added. Each added handler gets its own sink helper, advised
 * separately, and the returned cookie and the handler are kept in a shared list. Removing a
 * handler unadvises the first helper holding an equal delegate; removing the last one releases the
 * connection point and resets the state so a later subscription starts over. The second class is a
 * sink that forwards each incoming COM call to whichever delegate has been set on it.
 */
using System;
using System.Runtime.InteropServices;
namespace FXServer {
sealed partial class IDNumDirectoryEvents_EventProvider: IDNumDirectoryEvents_Event, IDisposable
{
   /// <summary>
   /// Set once by the constructor and used only by Init to find the connection point; it is never
   /// released here.
   /// </summary>
   private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
   /// <summary>
   /// One sink helper per added handler, in subscription order; null until the first add and again
   /// after the last helper is removed or Cleanup runs.
   /// </summary>
   private System.Collections.ArrayList m_aEventSinkHelpers;
   /// <summary>
   /// Null doubles as the "not yet initialised" flag checked by every add method, so resetting it
   /// to null after the last removal makes the next add call Init again.
   /// </summary>
   private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
 
   /// <summary>
   /// Finds the connection point for the event interface and starts an empty helper list. Callers
   /// invoke it only while holding the instance lock and only when m_ConnectionPoint is null, so
   /// the two fields are always set together.
   /// </summary>
   private void Init()
   {
      System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
      // The GUID identifies the outgoing event interface asked of the container; it must match the
      // interface the sink helpers implement or Advise on the returned point will not accept them.
      System.Guid eventsGuid = new System.Guid(new byte[] { 0x1f,0x35,0x5b,0x3b,0x39,0x8e,0xe5,0x4b,0xbc,0xf9,0x97,0x58,0xbb,0xba,0x07,0x0a });
      // FindConnectionPoint from ComTypes reports failure as an exception, so if the container
      // does not support this interface the add method fails before any helper is created and the
      // lock is still released by its finally block.
      m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
      m_ConnectionPoint = connectionPoint;
      m_aEventSinkHelpers = new System.Collections.ArrayList();
   }
 
   /// <summary>
   /// Each call advises a brand-new sink whose only non-null delegate is this handler, so adding
   /// the same handler twice yields two sinks and two callbacks per event.
   /// </summary>
   public  void add_Completed(FXServer.IDNumDirectoryEvents_CompletedEventHandler handler)
   {
      // Locking on the instance serialises all add, remove and Cleanup calls, which share
      // m_ConnectionPoint and m_aEventSinkHelpers.
      System.Threading.Monitor.Enter(this);
      try
      {
            // The first subscription of any event kind performs the lookup; later ones reuse the
            // same connection point.
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            // Advise hands the sink to the COM source and returns a cookie that Unadvise needs
            // later; if Advise throws, the helper is never stored and the list is unchanged.
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_CompletedDelegate = handler;
            // Storing the helper keeps it reachable and keeps its cookie for removal or Cleanup.
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes at most one subscription: the first helper, in list order, whose Completed delegate
   /// equals the handler. A handler that was never added, or a call before any add, leaves
   /// everything unchanged.
   /// </summary>
   public  void remove_Completed(FXServer.IDNumDirectoryEvents_CompletedEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      // The list is null before the first add and after the last removal, so removal then does
	      // nothing.
	      if (m_aEventSinkHelpers!=null)
	      {
	            // The count is read before RemoveAt; the loop is still safe because it breaks
	            // right after removing.
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               // Delegate Equals compares target and method, so a handler built from the same
	               // method on the same object matches even if it is a different delegate
	               // instance. Helpers for other events have a null Completed slot and are
	               // skipped.
	               if ((helper.m_CompletedDelegate!=null) && (helper.m_CompletedDelegate.Equals(handler) == true))
	               {
	                  // Removing from the list before Unadvise means the helper is gone from the
	                  // list even if Unadvise throws.
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  // helperCount is the count before removal, so 1 means the list is now empty.
	                  // Example: two sinks, remove one, count was 2, point kept; remove the other,
	                  // count was 1, point released.
	                  if (helperCount == 1)
	                  {
	                     // Drops the runtime's reference to the connection point when it is a COM
	                     // object; the returned count is not used.
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     // Clearing both fields returns the provider to its initial state so the
	                     // next add runs Init again.
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Same subscription path as add_Completed, but the new sink carries the handler in its Failed
   /// slot.
   /// </summary>
   public  void add_Failed(FXServer.IDNumDirectoryEvents_FailedEventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            // A fresh sink per handler keeps one delegate per helper, which is what lets
            // remove_Failed find and unadvise exactly this subscription.
            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_FailedDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Same removal rules as remove_Completed, matched on the Failed slot: first equal handler only,
   /// releasing the point when it was the last helper.
   /// </summary>
   public  void remove_Failed(FXServer.IDNumDirectoryEvents_FailedEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_FailedDelegate!=null) && (helper.m_FailedDelegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  // As above, a count of 1 taken before RemoveAt means this removal emptied
	                  // the list.
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Subscribes a ReadedFile handler through its own advised sink, initialising the connection
   /// point first if needed.
   /// </summary>
   public  void add_ReadedFile(FXServer.IDNumDirectoryEvents_ReadedFileEventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_ReadedFileDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes the first sink whose ReadedFile delegate equals the handler; other event kinds are
   /// untouched because their helpers hold null here.
   /// </summary>
   public  void remove_ReadedFile(FXServer.IDNumDirectoryEvents_ReadedFileEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_ReadedFileDelegate!=null) && (helper.m_ReadedFileDelegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Subscribes a DeletedPrg handler through its own advised sink.
   /// </summary>
   public  void add_DeletedPrg(FXServer.IDNumDirectoryEvents_DeletedPrgEventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_DeletedPrgDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes the first matching DeletedPrg subscription, unadvising its cookie and releasing the
   /// point if the list becomes empty.
   /// </summary>
   public  void remove_DeletedPrg(FXServer.IDNumDirectoryEvents_DeletedPrgEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_DeletedPrgDelegate!=null) && (helper.m_DeletedPrgDelegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Subscribes a DeleteFailed handler through its own advised sink.
   /// </summary>
   public  void add_DeleteFailed(FXServer.IDNumDirectoryEvents_DeleteFailedEventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_DeleteFailedDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes the first matching DeleteFailed subscription under the same rules.
   /// </summary>
   public  void remove_DeleteFailed(FXServer.IDNumDirectoryEvents_DeleteFailedEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_DeleteFailedDelegate!=null) && (helper.m_DeleteFailedDelegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Subscribes a MemorySize handler through its own advised sink.
   /// </summary>
   public  void add_MemorySize(FXServer.IDNumDirectoryEvents_MemorySizeEventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_MemorySizeDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes the first matching MemorySize subscription under the same rules.
   /// </summary>
   public  void remove_MemorySize(FXServer.IDNumDirectoryEvents_MemorySizeEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_MemorySizeDelegate!=null) && (helper.m_MemorySizeDelegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Subscribes a DirectoryChanged handler through its own advised sink.
   /// </summary>
   public  void add_DirectoryChanged(FXServer.IDNumDirectoryEvents_DirectoryChangedEventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_DirectoryChangedDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes the first matching DirectoryChanged subscription under the same rules.
   /// </summary>
   public  void remove_DirectoryChanged(FXServer.IDNumDirectoryEvents_DirectoryChangedEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_DirectoryChangedDelegate!=null) && (helper.m_DirectoryChangedDelegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Subscribes a FileExistRead handler through its own advised sink.
   /// </summary>
   public  void add_FileExistRead(FXServer.IDNumDirectoryEvents_FileExistReadEventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_FileExistReadDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes the first matching FileExistRead subscription under the same rules.
   /// </summary>
   public  void remove_FileExistRead(FXServer.IDNumDirectoryEvents_FileExistReadEventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_FileExistReadDelegate!=null) && (helper.m_FileExistReadDelegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Subscribes a ReadedFile2 handler through its own advised sink.
   /// </summary>
   public  void add_ReadedFile2(FXServer.IDNumDirectoryEvents_ReadedFile2EventHandler handler)
   {
      System.Threading.Monitor.Enter(this);
      try
      {
            if (m_ConnectionPoint == null)
            {
               Init();
            }

            IDNumDirectoryEvents_SinkHelper helper = new IDNumDirectoryEvents_SinkHelper();
             int  cookie = 0;
            m_ConnectionPoint.Advise(helper,out cookie);
            helper.m_dwCookie = cookie;
            helper.m_ReadedFile2Delegate = handler;
            m_aEventSinkHelpers.Add(helper);
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Removes the first matching ReadedFile2 subscription under the same rules.
   /// </summary>
   public  void remove_ReadedFile2(FXServer.IDNumDirectoryEvents_ReadedFile2EventHandler handler)
   {
     System.Threading.Monitor.Enter(this);
     try
     {
	      if (m_aEventSinkHelpers!=null)
	      {
	            int helperCount = m_aEventSinkHelpers.Count;
	            for (int i = 0; i < helperCount; i++)
	            {
	               IDNumDirectoryEvents_SinkHelper helper = (IDNumDirectoryEvents_SinkHelper) m_aEventSinkHelpers[i];
	               if ((helper.m_ReadedFile2Delegate!=null) && (helper.m_ReadedFile2Delegate.Equals(handler) == true))
	               {
	                  m_aEventSinkHelpers.RemoveAt(i);
	                  m_ConnectionPoint.Unadvise(helper.m_dwCookie);
	                  if (helperCount == 1)
	                  {
	                     int  refCount = Marshal.IsComObject(m_ConnectionPoint) ? Marshal.ReleaseComObject(m_ConnectionPoint) : 0;
	                     m_ConnectionPoint = null;
	                     m_aEventSinkHelpers = null;
	                  }
	                  break;
	               }
	            }
	     }
     }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
   }
 
   /// <summary>
   /// Only stores the container; no COM call is made until the first handler is added. The cast
   /// throws InvalidCastException when the object does not support IConnectionPointContainer.
   /// </summary>
   public IDNumDirectoryEvents_EventProvider(Object container)
   {
      m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) container;
   }
 
   /// <summary>
   /// The explicit interface events route += and -= to the methods above, so subscribers written
   /// against the event interface get the same locking, lazy initialisation and per-handler sinks.
   /// </summary>
   event IDNumDirectoryEvents_CompletedEventHandler IDNumDirectoryEvents_Event.Completed
   {
      add { this.add_Completed(value); }
      remove { this.remove_Completed(value); }
   }

   event IDNumDirectoryEvents_FailedEventHandler IDNumDirectoryEvents_Event.Failed
   {
      add { this.add_Failed(value); }
      remove { this.remove_Failed(value); }
   }

   event IDNumDirectoryEvents_ReadedFileEventHandler IDNumDirectoryEvents_Event.ReadedFile
   {
      add { this.add_ReadedFile(value); }
      remove { this.remove_ReadedFile(value); }
   }

   event IDNumDirectoryEvents_DeletedPrgEventHandler IDNumDirectoryEvents_Event.DeletedPrg
   {
      add { this.add_DeletedPrg(value); }
      remove { this.remove_DeletedPrg(value); }
   }

   event IDNumDirectoryEvents_DeleteFailedEventHandler IDNumDirectoryEvents_Event.DeleteFailed
   {
      add { this.add_DeleteFailed(value); }
      remove { this.remove_DeleteFailed(value); }
   }

   event IDNumDirectoryEvents_MemorySizeEventHandler IDNumDirectoryEvents_Event.MemorySize
   {
      add { this.add_MemorySize(value); }
      remove { this.remove_MemorySize(value); }
   }

   event IDNumDirectoryEvents_DirectoryChangedEventHandler IDNumDirectoryEvents_Event.DirectoryChanged
   {
      add { this.add_DirectoryChanged(value); }
      remove { this.remove_DirectoryChanged(value); }
   }

   event IDNumDirectoryEvents_FileExistReadEventHandler IDNumDirectoryEvents_Event.FileExistRead
   {
      add { this.add_FileExistRead(value); }
      remove { this.remove_FileExistRead(value); }
   }

   event IDNumDirectoryEvents_ReadedFile2EventHandler IDNumDirectoryEvents_Event.ReadedFile2
   {
      add { this.add_ReadedFile2(value); }
      remove { this.remove_ReadedFile2(value); }
   }

   /// <summary>
   /// Unadvises every remaining sink and releases the connection point in one step, under the same
   /// lock as add and remove. It does nothing when no handler is subscribed, so calling it twice is
   /// harmless.
   /// </summary>
   private void Cleanup()
   {
      lock (this)
      {
         if (this.m_ConnectionPoint == null)
            return;
         // Each cookie is unadvised in list order; the list itself is then dropped rather than
         // cleared.
         foreach (IDNumDirectoryEvents_SinkHelper helper in this.m_aEventSinkHelpers)
            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
         if (Marshal.IsComObject(this.m_ConnectionPoint))
            Marshal.ReleaseComObject(this.m_ConnectionPoint);
         this.m_ConnectionPoint = null;
         this.m_aEventSinkHelpers = null;
      }
   }

   public void Dispose()
   {
      // Dispose runs the cleanup (every sink unadvised, the connection point released),
      // then suppresses the finalizer so the GC does not run that cleanup a second
      // time.
      this.Cleanup();
      System.GC.SuppressFinalize(this);
   }
}
/// <summary>
/// ClassInterfaceType.None means COM clients see this sink only through the event interface it
/// implements, which is how the source calls it.
/// </summary>
[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
[System.Runtime.InteropServices.ClassInterface(ClassInterfaceType.None)]
public sealed class IDPlcVariablesEvents_SinkHelper: IDPlcVariablesEvents
{
   /// <summary>
   /// Each slot holds at most one handler; a sink is called for every event on the interface, and
   /// events whose slot is null are ignored.
   /// </summary>
   public IDPlcVariablesEvents_SymbolsEventHandler m_SymbolsDelegate;
   public IDPlcVariablesEvents_ReadVariablesChangedEventHandler m_ReadVariablesChangedDelegate;
   public IDPlcVariablesEvents_AbortReadVariablesEventHandler m_AbortReadVariablesDelegate;
   public IDPlcVariablesEvents_VariablesWrittenEventHandler m_VariablesWrittenDelegate;
   public IDPlcVariablesEvents_InvalidReadListEventHandler m_InvalidReadListDelegate;
   public IDPlcVariablesEvents_VariablesWritten2EventHandler m_VariablesWritten2Delegate;
   public IDPlcVariablesEvents_ReadOnceVariablesChangedEventHandler m_ReadOnceVariablesChangedDelegate;
   public IDPlcVariablesEvents_ReadOnceInvalidReadListEventHandler m_ReadOnceInvalidReadListDelegate;
 
   /// <summary>
   /// Cookie from Advise for this sink, needed to unadvise it.
   /// </summary>
   public int m_dwCookie;
 
      /// <summary>
      /// Called by the COM source; forwards the five arguments unchanged and does nothing when no
      /// Symbols handler is set.
      /// </summary>
      public void Symbols(                   Object _Handle                  ,                   Object _Name                  ,                   Object _Type                  ,                   Object _Comment                  ,                   Object _Units                  )
      {
         if (m_SymbolsDelegate != null) 
            m_SymbolsDelegate(                                     _Handle                    ,                                     _Name                    ,                                     _Type                    ,                                     _Comment                    ,                                     _Units                    );
      }
 
      /// <summary>
      /// Forwards the handle and value arguments untouched; their contents are interpreted only by
      /// the handler.
      /// </summary>
      public void ReadVariablesChanged(                   Object _Handles                  ,                   Object _Values                  )
      {
         if (m_ReadVariablesChangedDelegate != null) 
            m_ReadVariablesChangedDelegate(                                     _Handles                    ,                                     _Values                    );
      }
 
      /// <summary>
      /// Takes no arguments; invokes the handler only when one is set.
      /// </summary>
      public void AbortReadVariables()
      {
         if (m_AbortReadVariablesDelegate != null) 
            m_AbortReadVariablesDelegate();
      }
 
      /// <summary>
      /// Passes the int argument straight through; nothing is validated here.
      /// </summary>
      public void VariablesWritten(                   int _Handles                  )
      {
         if (m_VariablesWrittenDelegate != null) 
            m_VariablesWrittenDelegate(                                     _Handles                    );
      }
 
      /// <summary>
      /// The short error code is forwarded unchanged to the handler.
      /// </summary>
      public void InvalidReadList(                   short _ErrorCode                  )
      {
         if (m_InvalidReadListDelegate != null) 
            m_InvalidReadListDelegate(                                     _ErrorCode                    );
      }
 
      /// <summary>
      /// Forwards the transaction code and handle count in the order received.
      /// </summary>
      public void VariablesWritten2(                   int _TransactionCode                  ,                   int _Handles                  )
      {
         if (m_VariablesWritten2Delegate != null) 
            m_VariablesWritten2Delegate(                                     _TransactionCode                    ,                                     _Handles                    );
      }
 
      /// <summary>
      /// Forwards the transaction code and the value object without inspecting it.
      /// </summary>
      public void ReadOnceVariablesChanged(                   int _TransactionCode                  ,                   Object _Values                  )
      {
         if (m_ReadOnceVariablesChangedDelegate != null) 
            m_ReadOnceVariablesChangedDelegate(                                     _TransactionCode                    ,                                     _Values                    );
      }
 
      /// <summary>
      /// Forwards the transaction code and short error code unchanged.
      /// </summary>
      public void ReadOnceInvalidReadList(                   int _TransactionCode                  ,                   short _ErrorCode                  )
      {
         if (m_ReadOnceInvalidReadListDelegate != null) 
            m_ReadOnceInvalidReadListDelegate(                                     _TransactionCode                    ,                                     _ErrorCode                    );
      }
 
   /// <summary>
   /// Internal, so sinks are created only within the assembly; the explicit null and zero
   /// assignments match the defaults, leaving every slot empty until a handler is stored.
   /// </summary>
   internal IDPlcVariablesEvents_SinkHelper()
   {
      m_dwCookie = 0;
      m_SymbolsDelegate = null;
      m_ReadVariablesChangedDelegate = null;
      m_AbortReadVariablesDelegate = null;
      m_VariablesWrittenDelegate = null;
      m_InvalidReadListDelegate = null;
      m_VariablesWritten2Delegate = null;
      m_ReadOnceVariablesChangedDelegate = null;
      m_ReadOnceInvalidReadListDelegate = null;
   }
}
}
