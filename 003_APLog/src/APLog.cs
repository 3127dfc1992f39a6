/*
 * Binds a set of COM objects to managed code and turns their COM events into .NET events. The
 * ComImport interfaces and coclasses send each call to the COM object by its DispId. The
 * event-provider classes build the coclass events on COM connection points. Adding a handler finds
 * the connection point on a weakly held container when none is open, wraps the delegate in a
 * sink-helper object, Advises it and keeps the returned cookie. Removing the handler Unadvises
 * that cookie and releases the connection point once the last sink is gone; the accessors and
 * Cleanup all lock on the provider instance.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;
namespace APLog
{
  /// <summary>
  /// Dual, dispatchable COM interface. Each method is bound by its DispId, and the runtime sends
  /// the call to the underlying COM object instead of running a managed body.
  /// </summary>
  [ComImport]
  [Guid("C8651773-EEF4-4D0A-B7D8-EB56D8F7F4E6")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
  public interface IConfig
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(9)]
    void IniChange();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(10)]
    void Init();
    
    /// <summary>
    /// The COM BSTR result comes back as a managed string; cnc is passed in as a 16-bit value.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(32)]
    [return: MarshalAs(UnmanagedType.BStr)]
    string GetAlarmBufferAdr([In] short cnc);
    
    /// <summary>
    /// The adress argument is marshalled out as a BSTR, so the COM side receives a length-prefixed
    /// COM string rather than a managed reference.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(33)]
    void SetAlarmBufferAdr([In] short cnc, [In] [MarshalAs(UnmanagedType.BStr)] string adress);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(35)]
    void ReadAdress();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(36)]
    void ReInit();
  }
  /// <summary>
  /// Coclass that can be created directly: constructing it activates the COM class with this Guid.
  /// ComSourceInterfaces names _IErrorHandlerEvents as its outgoing interface, so the runtime wires
  /// the four extern events below to that interface.
  /// </summary>
  [ComImport]
  [ComSourceInterfaces("APLog._IErrorHandlerEvents\0\0")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("CF74B95B-3C63-4C52-B0AA-2CC169A73A3B")]
  [ClassInterface(ClassInterfaceType.None)]
  public class ErrorHandlerClass : IErrorHandler, ErrorHandler, _IErrorHandlerEvents_Event
  {
    /// <summary>
    /// Extern and InternalCall, like every member of this class, so the body lives on the COM side
    /// and the DispId chooses the target.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1)]
    public virtual extern void SetChannel([In] short CncNumber, [In] short channel);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(2)]
    public virtual extern void FireAll();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(5)]
    public virtual extern void AcceptBootSysMessage([In] short cnc);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(6)]
    public virtual extern void AcceptException([In] short cnc);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(7)]
    public virtual extern void LockAllEvent([In] short value);

    /// <summary>
    /// Subscribing to these extern events is handled by the runtime's COM event support, which goes
    /// through connection points and not through a managed delegate field.
    /// </summary>
    public virtual extern event _IErrorHandlerEvents_ErrorFromActiveCncEventHandler ErrorFromActiveCnc;

    public virtual extern event _IErrorHandlerEvents_ErrorOnCncEventHandler ErrorOnCnc;

    public virtual extern event _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler ErrorOnOtherChannel;

    public virtual extern event _IErrorHandlerEvents_ExceptionEventHandler Exception;
  }
  /// <summary>
  /// Sink object handed to IConnectionPoint.Advise; the COM source calls its methods when an event
  /// fires. An add accessor fills only one delegate field per helper. A helper made for ErrorOnCnc
  /// therefore does nothing when ErrorFromActiveCnc arrives on it, because that delegate field is
  /// null.
  /// </summary>
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ClassInterface(ClassInterfaceType.None)]
  public sealed class _IErrorHandlerEvents_SinkHelper : _IErrorHandlerEvents
  {
    public _IErrorHandlerEvents_ErrorFromActiveCncEventHandler m_ErrorFromActiveCncDelegate;
    
    public _IErrorHandlerEvents_ErrorOnCncEventHandler m_ErrorOnCncDelegate;
    
    public _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler m_ErrorOnOtherChannelDelegate;
    
    public _IErrorHandlerEvents_ExceptionEventHandler m_ExceptionDelegate;
    
    /// <summary>
    /// Cookie returned by Advise for this sink. It is the only key Unadvise accepts to disconnect
    /// the sink later.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// The object-typed arguments go to the handler exactly as the COM source marshalled them; no
    /// conversion happens here.
    /// </summary>
    public void ErrorFromActiveCnc(short CncNumber, short numberOfError, object ErrorTyp, object ErrorIndex, object ErrorNumber, object ErrorLine, object ErrorMessage)
      {
           // The null check makes a callback on a helper whose delegate is unset a silent no-op.
           // The same happens in the short window between Advise and the delegate assignment in an
           // add accessor.
           if (this.m_ErrorFromActiveCncDelegate != null) {
                this.m_ErrorFromActiveCncDelegate.Invoke(CncNumber, numberOfError, ErrorTyp, ErrorIndex, ErrorNumber, ErrorLine, ErrorMessage);
          } return;
        }
    
    public void ErrorOnCnc(short cnc, short channel, short set)
      {
           if (this.m_ErrorOnCncDelegate != null) {
                this.m_ErrorOnCncDelegate.Invoke(cnc, channel, set);
          } return;
        }
    
    public void ErrorOnOtherChannel(short status)
      {
           if (this.m_ErrorOnOtherChannelDelegate != null) {
                this.m_ErrorOnOtherChannelDelegate.Invoke(status);
          } return;
        }
    
    public void Exception(short status)
      {
           if (this.m_ExceptionDelegate != null) {
                this.m_ExceptionDelegate.Invoke(status);
          } return;
        }

    /// <summary>
    /// Internal constructor, so only code in this assembly creates sinks. It starts with no
    /// delegates and a zero cookie until an add accessor fills them.
    /// </summary>
    internal _IErrorHandlerEvents_SinkHelper()
    {

      this.m_dwCookie = 0;
      this.m_ErrorFromActiveCncDelegate = null;
      this.m_ErrorOnCncDelegate = null;
      this.m_ErrorOnOtherChannelDelegate = null;
      this.m_ExceptionDelegate = null;
    }
  }
  internal sealed partial class _IErrorHandlerEvents_EventProvider : _IErrorHandlerEvents_Event, IDisposable
  {
    /// <summary>
    /// Held weakly, so the provider does not keep the COM container alive by itself. The container
    /// must still be reachable when Init runs, because Init casts Target and uses it without a null
    /// check.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    
    /// <summary>
    /// One helper for each subscribed handler, in subscription order. It is null before the first
    /// add and after the last remove or Cleanup.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;
    
    /// <summary>
    /// Doubles as the connected flag. Null means no connection point is open, so the next add calls
    /// Init first.
    /// </summary>
    private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Asks the container for the connection point of the sink interface, whose IID is built from
    /// the 16 bytes below. It also starts an empty helper list. It runs only inside an add
    /// accessor, under the provider lock.
    /// </summary>
    private void Init()
    {
      System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
      Guid iidSink = new Guid(new byte[16]
      {
        104,
        32,
        13,
        236,
        27,
        225,
        80,
        67,
        131,
        106,
        32,
        170,
        80,
        147,
        144,
        92
      });
      ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref iidSink, out pConnectionPoint);
      // The connection point and the new list are set together, so from here on a non-null
      // m_ConnectionPoint implies a usable list.
      this.m_ConnectionPoint = pConnectionPoint;
      this.m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// The add accessors of all four events follow the same steps and differ only in which helper
    /// delegate field they fill.
    /// </summary>
    public event _IErrorHandlerEvents_ErrorFromActiveCncEventHandler ErrorFromActiveCnc
    {
      add
      {
        bool lockTaken = false;
        try
        {
          // The same monitor guards add, remove and Cleanup, so a lazy Init and a concurrent
          // remove or Cleanup cannot interleave.
          Monitor.Enter(this, ref lockTaken);
          if (this.m_ConnectionPoint == null)
            this.Init();
          // A new helper per handler, never shared. Adding the same delegate twice creates two
          // helpers and two Advise calls, and the COM source then calls it twice per event.
          _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
          int pdwCookie = 0;
          // Advise comes before the helper is added to the list. If Advise throws, nothing is
          // recorded and the list holds only connected sinks.
          this.m_ConnectionPoint.Advise(helper, out pdwCookie);
          helper.m_dwCookie = pdwCookie;
          helper.m_ErrorFromActiveCncDelegate = value;
          this.m_aEventSinkHelpers.Add(helper);
        }
        finally
        {
          // lockTaken is true only if the lock was taken, so Exit is never called for a lock this
          // thread does not hold.
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
      // Removes at most one subscription per call: the first helper, in list order, whose matching
      // delegate Equals value. Unknown delegates, or a provider that was never connected, leave
      // everything unchanged.
      remove
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          // A null list means nothing is subscribed, either before any add or after the last sink
          // was released.
          if (this.m_aEventSinkHelpers == null)
            return;
          // Count is read before RemoveAt, so it is the size before removal. The loop always
          // breaks right after a removal, so the stale bound is never used to index past the
          // shrunken list.
          int count = this.m_aEventSinkHelpers.Count;
          for (int index = 0; index < count; ++index)
          {
            _IErrorHandlerEvents_SinkHelper aEventSinkHelper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
            // Delegate Equals compares target and method, so a handler built again from the same
            // method on the same object still matches.
            if (aEventSinkHelper.m_ErrorFromActiveCncDelegate != null && aEventSinkHelper.m_ErrorFromActiveCncDelegate.Equals(value))
            {
              this.m_aEventSinkHelpers.RemoveAt(index);
              // Disconnects only this sink, using the cookie stored when it was advised.
              this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
              // A count of 1 means the removed helper was the last one. Example: with two
              // handlers, the first remove sees count 2 and keeps the connection point; the second
              // sees count 1 and releases it.
              if (count <= 1)
              {
                // ReleaseComObject applies only to runtime-callable wrappers; a managed
                // IConnectionPoint implementation is simply dropped.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                  Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Clearing both fields returns the provider to its not-connected state, so a later
                // add runs Init again.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
                break;
              }
              break;
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
    }

    /// <summary>
    /// Same add/remove steps as ErrorFromActiveCnc, using m_ErrorOnCncDelegate.
    /// </summary>
    public event _IErrorHandlerEvents_ErrorOnCncEventHandler ErrorOnCnc
    {
      add
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_ConnectionPoint == null)
            this.Init();
          _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
          int pdwCookie = 0;
          this.m_ConnectionPoint.Advise(helper, out pdwCookie);
          helper.m_dwCookie = pdwCookie;
          helper.m_ErrorOnCncDelegate = value;
          this.m_aEventSinkHelpers.Add(helper);
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
      remove
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_aEventSinkHelpers == null)
            return;
          int count = this.m_aEventSinkHelpers.Count;
          for (int index = 0; index < count; ++index)
          {
            _IErrorHandlerEvents_SinkHelper aEventSinkHelper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
            // Matches only helpers made by ErrorOnCnc add. A delegate also subscribed to another
            // event of this provider is not touched.
            if (aEventSinkHelper.m_ErrorOnCncDelegate != null && aEventSinkHelper.m_ErrorOnCncDelegate.Equals(value))
            {
              this.m_aEventSinkHelpers.RemoveAt(index);
              this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
              if (count <= 1)
              {
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                  Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
                break;
              }
              break;
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
    }

    /// <summary>
    /// Same pattern, using m_ErrorOnOtherChannelDelegate.
    /// </summary>
    public event _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler ErrorOnOtherChannel
    {
      add
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_ConnectionPoint == null)
            this.Init();
          _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
          int pdwCookie = 0;
          this.m_ConnectionPoint.Advise(helper, out pdwCookie);
          helper.m_dwCookie = pdwCookie;
          helper.m_ErrorOnOtherChannelDelegate = value;
          this.m_aEventSinkHelpers.Add(helper);
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
      remove
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_aEventSinkHelpers == null)
            return;
          int count = this.m_aEventSinkHelpers.Count;
          for (int index = 0; index < count; ++index)
          {
            _IErrorHandlerEvents_SinkHelper aEventSinkHelper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
            if (aEventSinkHelper.m_ErrorOnOtherChannelDelegate != null && aEventSinkHelper.m_ErrorOnOtherChannelDelegate.Equals(value))
            {
              this.m_aEventSinkHelpers.RemoveAt(index);
              this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
              if (count <= 1)
              {
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                  Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
                break;
              }
              break;
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
    }

    /// <summary>
    /// Same pattern, using m_ExceptionDelegate.
    /// </summary>
    public event _IErrorHandlerEvents_ExceptionEventHandler Exception
    {
      add
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_ConnectionPoint == null)
            this.Init();
          _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
          int pdwCookie = 0;
          this.m_ConnectionPoint.Advise(helper, out pdwCookie);
          helper.m_dwCookie = pdwCookie;
          helper.m_ExceptionDelegate = value;
          this.m_aEventSinkHelpers.Add(helper);
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
      remove
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_aEventSinkHelpers == null)
            return;
          int count = this.m_aEventSinkHelpers.Count;
          for (int index = 0; index < count; ++index)
          {
            _IErrorHandlerEvents_SinkHelper aEventSinkHelper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
            if (aEventSinkHelper.m_ExceptionDelegate != null && aEventSinkHelper.m_ExceptionDelegate.Equals(value))
            {
              this.m_aEventSinkHelpers.RemoveAt(index);
              this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
              if (count <= 1)
              {
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                  Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
                break;
              }
              break;
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
    }

    /// <summary>
    /// The cast runs here, so an argument that does not implement IConnectionPointContainer fails
    /// at construction with an InvalidCastException. No connection is made until the first add.
    /// </summary>
    public _IErrorHandlerEvents_EventProvider(object ConnectionPointContainer_In)
    {
      // trackResurrection is false, so Target becomes null as soon as the container is collected.
      this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In, false);
    }

    /// <summary>
    /// Disconnects every remaining sink and releases the connection point, whichever events they
    /// belong to. Calling it again is harmless because of the null check.
    /// </summary>
    private void Cleanup()
    {
      lock (this)
      {
        if (this.m_ConnectionPoint == null)
          return;
        // Each helper is Unadvised with its own cookie. The list is only cleared afterwards, so
        // every helper is still present during this loop.
        foreach (_IErrorHandlerEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose()
    {
      // Dispose runs the clean-up: every sink is unadvised and the connection point released, so
      // the next add calls Init again.
      this.Cleanup();
      // Tells the garbage collector that no finalizer needs to run for this object.
      GC.SuppressFinalize(this);
    }
  }
  /// <summary>
  /// Creatable coclass for IConfig. Its single ReadComplete event is wired through the outgoing
  /// interface _IConfigEvents, served by _IConfigEvents_EventProvider.
  /// </summary>
  [ComImport]
  [ComSourceInterfaces("APLog._IConfigEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("1DC46921-F3C8-46B3-9A6C-173312DC3257")]
  public class ConfigClass : IConfig, Config, _IConfigEvents_Event
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(9)]
    public virtual extern void IniChange();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(10)]
    public virtual extern void Init();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(32)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string GetAlarmBufferAdr([In] short cnc);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(33)]
    public virtual extern void SetAlarmBufferAdr([In] short cnc, [In] [MarshalAs(UnmanagedType.BStr)] string adress);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(35)]
    public virtual extern void ReadAdress();
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(36)]
    public virtual extern void ReInit();

    /// <summary>
    /// An extern event: subscriptions go through the runtime's COM event support to the connection
    /// point.
    /// </summary>
    public virtual extern event _IConfigEvents_ReadCompleteEventHandler ReadComplete;
  }
  /// <summary>
  /// Sink for the outgoing interface with HisLine and EndOfHis. As with the other helpers, an add
  /// accessor sets only one of its two delegates.
  /// </summary>
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ClassInterface(ClassInterfaceType.None)]
  public sealed class _ILookHistoryEvents_SinkHelper : _ILookHistoryEvents
  {
    public _ILookHistoryEvents_HisLineEventHandler m_HisLineDelegate;
    
    public _ILookHistoryEvents_EndOfHisEventHandler m_EndOfHisDelegate;
    
    public int m_dwCookie;

    /// <summary>
    /// The string and numeric arguments arrive already marshalled and are passed on in the same
    /// order.
    /// </summary>
    public void HisLine(string Time, short cnc, short Component, string Type, int ErrorNumber, string Line, short status)
      {
           if (this.m_HisLineDelegate != null) {
                this.m_HisLineDelegate.Invoke(Time, cnc, Component, Type, ErrorNumber, Line, status);
          } return;
        }
    
    public void EndOfHis(string Date)
      {
           if (this.m_EndOfHisDelegate != null) {
                this.m_EndOfHisDelegate.Invoke(Date);
          } return;
        }

    internal _ILookHistoryEvents_SinkHelper()
    {

      this.m_dwCookie = 0;
      this.m_HisLineDelegate = null;
      this.m_EndOfHisDelegate = null;
    }
  }
  internal sealed partial class _ILookHistoryEvents_EventProvider : _ILookHistoryEvents_Event, IDisposable
  {
    /// <summary>
    /// Weak reference to the container, as in the error-handler provider; Init dereferences it
    /// without a null check.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    
    private ArrayList m_aEventSinkHelpers;
    
    private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Same lazy connection as the other providers, with this provider's own sink IID built from
    /// the bytes below.
    /// </summary>
    private void Init()
    {
      System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
      Guid iidSink = new Guid(new byte[16]
      {
        241,
        166,
        3,
        10,
        50,
        21,
        34,
        67,
        186,
        189,
        61,
        187,
        152,
        227,
        154,
        139
      });
      ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref iidSink, out pConnectionPoint);
      this.m_ConnectionPoint = pConnectionPoint;
      this.m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Same add/remove steps as the error-handler events, filling m_HisLineDelegate.
    /// </summary>
    public event _ILookHistoryEvents_HisLineEventHandler HisLine
    {
      add
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_ConnectionPoint == null)
            this.Init();
          _ILookHistoryEvents_SinkHelper helper = new _ILookHistoryEvents_SinkHelper();
          int pdwCookie = 0;
          this.m_ConnectionPoint.Advise(helper, out pdwCookie);
          helper.m_dwCookie = pdwCookie;
          helper.m_HisLineDelegate = value;
          this.m_aEventSinkHelpers.Add(helper);
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
      remove
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_aEventSinkHelpers == null)
            return;
          int count = this.m_aEventSinkHelpers.Count;
          for (int index = 0; index < count; ++index)
          {
            _ILookHistoryEvents_SinkHelper aEventSinkHelper = (_ILookHistoryEvents_SinkHelper) this.m_aEventSinkHelpers[index];
            if (aEventSinkHelper.m_HisLineDelegate != null && aEventSinkHelper.m_HisLineDelegate.Equals(value))
            {
              this.m_aEventSinkHelpers.RemoveAt(index);
              this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
              // count holds the pre-removal size, so a value of 1 means the list is now empty and
              // the connection point is released.
              if (count <= 1)
              {
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                  Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
                break;
              }
              break;
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
    }

    /// <summary>
    /// Same pattern, filling m_EndOfHisDelegate. HisLine and EndOfHis subscriptions share one
    /// connection point and one helper list.
    /// </summary>
    public event _ILookHistoryEvents_EndOfHisEventHandler EndOfHis
    {
      add
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_ConnectionPoint == null)
            this.Init();
          _ILookHistoryEvents_SinkHelper helper = new _ILookHistoryEvents_SinkHelper();
          int pdwCookie = 0;
          this.m_ConnectionPoint.Advise(helper, out pdwCookie);
          helper.m_dwCookie = pdwCookie;
          helper.m_EndOfHisDelegate = value;
          this.m_aEventSinkHelpers.Add(helper);
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
      remove
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_aEventSinkHelpers == null)
            return;
          int count = this.m_aEventSinkHelpers.Count;
          for (int index = 0; index < count; ++index)
          {
            _ILookHistoryEvents_SinkHelper aEventSinkHelper = (_ILookHistoryEvents_SinkHelper) this.m_aEventSinkHelpers[index];
            if (aEventSinkHelper.m_EndOfHisDelegate != null && aEventSinkHelper.m_EndOfHisDelegate.Equals(value))
            {
              this.m_aEventSinkHelpers.RemoveAt(index);
              this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
              if (count <= 1)
              {
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                  Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
                break;
              }
              break;
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
    }

    public _ILookHistoryEvents_EventProvider(object ConnectionPointContainer_In)
    {
      this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In, false);
    }

    /// <summary>
    /// Unadvises all HisLine and EndOfHis sinks under the same lock the accessors take.
    /// </summary>
    private void Cleanup()
    {
      lock (this)
      {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (_ILookHistoryEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose()
    {
      this.Cleanup();
      GC.SuppressFinalize(this);
    }
  }
  /// <summary>
  /// Sink for the config events; ReadComplete takes no arguments and only calls the stored
  /// delegate.
  /// </summary>
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ClassInterface(ClassInterfaceType.None)]
  public sealed class _IConfigEvents_SinkHelper : _IConfigEvents
  {
    public _IConfigEvents_ReadCompleteEventHandler m_ReadCompleteDelegate;
    
    public int m_dwCookie;

    public void ReadComplete()
      {
           if (this.m_ReadCompleteDelegate != null) {
                this.m_ReadCompleteDelegate.Invoke();
          } return;
        }

    internal _IConfigEvents_SinkHelper()
    {

      this.m_dwCookie = 0;
      this.m_ReadCompleteDelegate = null;
    }
  }
  internal sealed partial class _IConfigEvents_EventProvider : _IConfigEvents_Event, IDisposable
  {
    /// <summary>
    /// Weak reference to the config container, read by Init when ReadComplete gets its first
    /// handler.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    
    private ArrayList m_aEventSinkHelpers;
    
    private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

    private void Init()
    {
      System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
      Guid iidSink = new Guid(new byte[16]
      {
        181,
        57,
        179,
        161,
        142,
        92,
        148,
        75,
        152,
        203,
        115,
        255,
        150,
        26,
        121,
        139
      });
      ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref iidSink, out pConnectionPoint);
      this.m_ConnectionPoint = pConnectionPoint;
      this.m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// The only event of this provider. The first add opens the connection point, and removing the
    /// last handler releases it.
    /// </summary>
    public event _IConfigEvents_ReadCompleteEventHandler ReadComplete
    {
      add
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_ConnectionPoint == null)
            this.Init();
          _IConfigEvents_SinkHelper helper = new _IConfigEvents_SinkHelper();
          int pdwCookie = 0;
          // The cookie is stored on the helper right after Advise so the matching remove can
          // Unadvise exactly this sink.
          this.m_ConnectionPoint.Advise(helper, out pdwCookie);
          helper.m_dwCookie = pdwCookie;
          helper.m_ReadCompleteDelegate = value;
          this.m_aEventSinkHelpers.Add(helper);
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
      remove
      {
        bool lockTaken = false;
        try
        {
          Monitor.Enter(this, ref lockTaken);
          if (this.m_aEventSinkHelpers == null)
            return;
          int count = this.m_aEventSinkHelpers.Count;
          for (int index = 0; index < count; ++index)
          {
            _IConfigEvents_SinkHelper aEventSinkHelper = (_IConfigEvents_SinkHelper) this.m_aEventSinkHelpers[index];
            // The first helper whose delegate equals value is removed; an identical delegate
            // subscribed twice needs two removes.
            if (aEventSinkHelper.m_ReadCompleteDelegate != null && aEventSinkHelper.m_ReadCompleteDelegate.Equals(value))
            {
              this.m_aEventSinkHelpers.RemoveAt(index);
              this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
              if (count <= 1)
              {
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                  Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
                break;
              }
              break;
            }
          }
        }
        finally
        {
          if (lockTaken)
            Monitor.Exit(this);
        }
      }
    }

    public _IConfigEvents_EventProvider(object ConnectionPointContainer_In)
    {
      this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In, false);
    }

    /// <summary>
    /// Unadvises every ReadComplete sink still connected and returns the provider to its
    /// not-connected state.
    /// </summary>
    private void Cleanup()
    {
      lock (this)
      {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (_IConfigEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose()
    {
      this.Cleanup();
      GC.SuppressFinalize(this);
    }
  }
  /// <summary>
  /// Creatable coclass with a single Init method. It names no source interface, so it exposes no
  /// events.
  /// </summary>
  [ComImport]
  [ClassInterface(ClassInterfaceType.None)]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("DE14F418-B597-4A1B-9198-4203C5169312")]
  public class HistoryClass : IHistory, History
  {
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1)]
    public virtual extern void Init();
  }
  /// <summary>
  /// Sink for an outgoing interface with no callback methods, so the only state it carries is its
  /// Advise cookie.
  /// </summary>
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ClassInterface(ClassInterfaceType.None)]
  public sealed class _IPcMessageManagerEvents_SinkHelper : _IPcMessageManagerEvents
  {
    public int m_dwCookie;

    internal _IPcMessageManagerEvents_SinkHelper()
    {
      this.m_dwCookie = 0;
    }
  }
  internal sealed partial class _IPcMessageManagerEvents_EventProvider : _IPcMessageManagerEvents_Event, IDisposable
  {
    /// <summary>
    /// Weak reference to the container; as in the other providers, Init reads Target without a null
    /// check.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    
    private ArrayList m_aEventSinkHelpers;

    private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Same lazy connection step as the other providers, with its own sink IID. Any helpers later
    /// added to the list are disconnected by Cleanup.
    /// </summary>
    private void Init()
    {
      System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
      Guid iidSink = new Guid(new byte[16]
      {
        134,
        168,
        96,
        61,
        86,
        110,
        45,
        76,
        162,
        83,
        211,
        197,
        18,
        193,
        210,
        253
      });
      ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref iidSink, out pConnectionPoint);
      this.m_ConnectionPoint = pConnectionPoint;
      this.m_aEventSinkHelpers = new ArrayList();
    }

    public _IPcMessageManagerEvents_EventProvider(object ConnectionPointContainer_In)
    {
      this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In, false);
    }

    /// <summary>
    /// Returns at once while m_ConnectionPoint is null. Otherwise it Unadvises each listed helper
    /// and releases the connection point.
    /// </summary>
    private void Cleanup()
    {
      lock (this)
      {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (_IPcMessageManagerEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    /// <summary>
    /// Runs Cleanup and then suppresses finalization, the same steps as the other providers'
    /// Dispose.
    /// </summary>
    public void Dispose()
    {
      this.Cleanup();
      GC.SuppressFinalize(this);
    }
  }
}
