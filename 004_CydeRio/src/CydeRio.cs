/*
 * Bridges COM connection-point events to .NET delegates. Each event provider holds a weak
 * reference to a COM object that must expose IConnectionPointContainer. On the first subscription
 * the provider looks up the connection point for one event interface. For every handler added it
 * creates a sink helper, advises that helper with the connection point and records the cookie it
 * gets back. The COM source then calls the helper's interface methods, and the helper forwards the
 * arguments to its stored delegate. Removing the last handler, or disposing the provider,
 * unadvises the helpers and releases the connection point, so a later subscription starts again
 * from the lookup.
 */
namespace CydeRio {
  using System;
  using System.Collections;
  using System.Runtime.InteropServices;
  using System.Runtime.InteropServices.ComTypes;
  using System.Runtime.CompilerServices;

  internal sealed partial class IDProgStatusEvents_EventProvider : IDProgStatusEvents_Event, IDisposable {
    /// <summary>
    /// Held weakly, so the provider does not keep the container alive. Init reads Target and casts
    /// it each time it runs.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    /// <summary>
    /// Holds one sink helper per subscribed handler, in subscription order. It is null before the
    /// first add, and again after the last removal or Cleanup; remove_ValuesChanged relies on that
    /// null to return early.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;
    /// <summary>
    /// A null value means no subscription is active. add_ValuesChanged tests this field, not the
    /// list, to decide whether Init must run.
    /// </summary>
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Called only from add_ValuesChanged, under the lock, when no connection point is held. It
    /// looks up the connection point for the event interface id and starts a new empty helper list
    /// in place of the null left by removal or Cleanup.
    /// </summary>
    private void Init() {
      IConnectionPoint tmp;
      // The event interface id is built from a 16-byte array. The Guid(byte[]) constructor accepts
      // exactly 16 bytes.
      Guid riidEvent = new Guid(
        new byte[]{0x78, 0xD9, 0x32, 0xF6, 0x12, 0x44, 0xFB, 0x40, 0xA7, 0x11, 0x6E, 0x2F,
          0xB4, 0x11, 0x88, 0xF7});
      ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref
      riidEvent, out tmp);
      // The field is set only after FindConnectionPoint returns. If the lookup throws,
      // m_ConnectionPoint stays null and the next add runs Init again.
      m_ConnectionPoint = tmp;
      m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Each call creates its own helper and cookie, even for a handler that is already subscribed.
    /// Adding the same handler twice advises two helpers, and it takes two removals to detach both.
    /// </summary>
    public void add_ValuesChanged(IDProgStatusEvents_ValuesChangedEventHandler handler) {
      lock (this) {
        // The connection is set up lazily, so a provider that never gets a subscriber never looks
        // up the connection point.
        if (m_ConnectionPoint == null)
          Init();
        IDProgStatusEvents_SinkHelper helper = new IDProgStatusEvents_SinkHelper();
        int cookie = 0;
        // Advise runs before the delegate is stored. If the source raises the event in between,
        // the helper's null check drops that call.
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_ValuesChangedDelegate = handler;
        // The helper is recorded only after Advise succeeds. If Advise throws, nothing is added
        // and no cookie is left behind.
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Detaches only the first helper whose delegate equals the handler. Delegate equality compares
    /// target and method, so a different instance of the same method does not match. An unknown
    /// handler, or a call made before any add, changes nothing.
    /// </summary>
    public void remove_ValuesChanged(IDProgStatusEvents_ValuesChangedEventHandler handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        // The count is taken before any removal. The loop breaks right after RemoveAt, so the
        // shrinking list is never indexed past its end.
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDProgStatusEvents_SinkHelper helper =
              (IDProgStatusEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_ValuesChangedDelegate != null &&
              helper.m_ValuesChangedDelegate.Equals(handler)) {
            // The helper leaves the list before Unadvise. If Unadvise throws, the helper is
            // already gone from the list, and Cleanup will not unadvise it again.
            m_aEventSinkHelpers.RemoveAt(index);
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            // A count of 1 means the list held only this helper and is now empty. Example: with
            // two handlers, removing one sees count 2 and keeps the connection. Removing the
            // second then sees count 1 and releases it.
            if (count == 1) {
              // ReleaseComObject throws for objects that are not COM objects, so it is called only
              // when IsComObject is true.
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              // Clearing both fields means the next add runs Init again, and the next remove
              // returns early.
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// The cast to IConnectionPointContainer happens here, so a container without that interface
    /// fails at construction rather than at first subscription. No connection point is looked up
    /// yet.
    /// </summary>
    public IDProgStatusEvents_EventProvider(Object container) {
      m_wkConnectionPointContainer = new WeakReference(
      (IConnectionPointContainer)container);
    }

    /// <summary>
    /// Implemented explicitly, so += and -= on the event interface route to add_ValuesChanged and
    /// remove_ValuesChanged.
    /// </summary>
    event IDProgStatusEvents_ValuesChangedEventHandler IDProgStatusEvents_Event.ValuesChanged {
      add { this.add_ValuesChanged(value); }
      remove { this.remove_ValuesChanged(value); }
    }

    /// <summary>
    /// Returns at once when no connection is held. A second Dispose, or a Dispose after the last
    /// handler was removed, therefore does nothing. Otherwise it unadvises every remaining helper
    /// by its cookie, releases the connection point and clears both fields, so a later add
    /// reconnects through Init.
    /// </summary>
    private void Cleanup() {
      lock (this) {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (IDProgStatusEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    /// <summary>
    /// Dispose runs the clean-up: every sink is unadvised and the connection point released;
    /// finalization is then suppressed.
    /// </summary>
    public void Dispose() {
      Cleanup();
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// ClassInterfaceType.None exposes no class interface to COM, so callers reach the helper only
  /// through the event interface it implements. FHidden marks the type as hidden in the type
  /// library.
  /// </summary>
  [ClassInterfaceAttribute(ClassInterfaceType.None)]
  [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
  public sealed class IDInterpoEvents_SinkHelper : IDInterpoEvents {
    /// <summary>
    /// Set by the provider right after Advise. It stays null until then, and the helper ignores
    /// events while it is null.
    /// </summary>
    public IDInterpoEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;
    /// <summary>
    /// The cookie Advise returned for this helper. The provider passes it to Unadvise. It is 0
    /// until the provider stores it.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// Called by the COM source. The value is passed on exactly as it was marshalled.
    /// </summary>
    public void ValuesChanged(Object value) {
      if (m_ValuesChangedDelegate != null)
        m_ValuesChangedDelegate(value);
    }

    /// <summary>
    /// Internal, so only this assembly can create helpers.
    /// </summary>
    internal IDInterpoEvents_SinkHelper() {
      m_dwCookie = 0;
      m_ValuesChangedDelegate = null;
    }
  }

  internal sealed partial class IDInterpoEvents_EventProvider : IDInterpoEvents_Event, IDisposable {
    /// <summary>
    /// Weak reference to the container, read by Init on each connection, the same as in the other
    /// providers.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    /// <summary>
    /// Helper list. It is null while disconnected, which is what remove_ValuesChanged checks.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Looks up this interface's connection point and resets the helper list. It is reached only
    /// from add_ValuesChanged under the lock.
    /// </summary>
    private void Init() {
      IConnectionPoint tmp;
      Guid riidEvent = new Guid(
        new byte[]{0x45, 0x6B, 0xC1, 0x8E, 0x51, 0xAD, 0x70, 0x40, 0xA4, 0x2D, 0x7E, 0x54,
          0xFA, 0x85, 0xAB, 0x44});
      ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref
      riidEvent, out tmp);
      m_ConnectionPoint = tmp;
      m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// One helper and one Advise per call, so duplicate subscriptions need matching removals.
    /// </summary>
    public void add_ValuesChanged(IDInterpoEvents_ValuesChangedEventHandler handler) {
      lock (this) {
        if (m_ConnectionPoint == null)
          Init();
        IDInterpoEvents_SinkHelper helper = new IDInterpoEvents_SinkHelper();
        int cookie = 0;
        // The helper is advised before its delegate is stored. An event raised in that window is
        // dropped by the helper's null check.
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_ValuesChangedDelegate = handler;
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Removes the first helper whose delegate equals the handler, then unadvises it by its cookie.
    /// </summary>
    public void remove_ValuesChanged(IDInterpoEvents_ValuesChangedEventHandler handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDInterpoEvents_SinkHelper helper =
              (IDInterpoEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_ValuesChangedDelegate != null &&
              helper.m_ValuesChangedDelegate.Equals(handler)) {
            m_aEventSinkHelpers.RemoveAt(index);
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            // Count was taken before RemoveAt, so 1 means the list is now empty. The connection
            // point is released and both fields cleared so the next add reconnects.
            if (count == 1) {
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// The container must implement IConnectionPointContainer, or this cast throws.
    /// </summary>
    public IDInterpoEvents_EventProvider(Object container) {
      m_wkConnectionPointContainer = new WeakReference(
      (IConnectionPointContainer)container);
    }

    event IDInterpoEvents_ValuesChangedEventHandler IDInterpoEvents_Event.ValuesChanged {
      add { this.add_ValuesChanged(value); }
      remove { this.remove_ValuesChanged(value); }
    }

    /// <summary>
    /// Unadvises all helpers, releases the connection and clears state. It does nothing when
    /// already disconnected.
    /// </summary>
    private void Cleanup() {
      lock (this) {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (IDInterpoEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose() {
      Cleanup();
      GC.SuppressFinalize(this);
    }
  }

  [ClassInterfaceAttribute(ClassInterfaceType.None)]
  [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
  public sealed class IDToolEvents_SinkHelper : IDToolEvents {
    /// <summary>
    /// Of these three delegates, the provider sets only one per helper. Each helper therefore
    /// forwards a single callback kind and drops the other two, even though the source calls all
    /// three methods on every advised helper.
    /// </summary>
    public IDToolEvents_ToolDataChangedEventHandler m_ToolDataChangedDelegate;
    public IDToolEvents_ToolDataWrittenEventHandler m_ToolDataWrittenDelegate;
    public IDToolEvents_DynamicToolDataWrittenEventHandler m_DynamicToolDataWrittenDelegate;
    /// <summary>
    /// Cookie from Advise. The provider uses it to unadvise this helper alone.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// Both arguments are forwarded unchanged as objects. Their contents are not inspected here.
    /// </summary>
    public void ToolDataChanged(Object abyToolData, Object abyToolStatus) {
      if (m_ToolDataChangedDelegate != null)
        m_ToolDataChangedDelegate(abyToolData, abyToolStatus);
    }

    /// <summary>
    /// Forwards the handle and error code exactly as received.
    /// </summary>
    public void ToolDataWritten(int nHandle, short nErrorcode) {
      if (m_ToolDataWrittenDelegate != null)
        m_ToolDataWrittenDelegate(nHandle, nErrorcode);
    }

    /// <summary>
    /// Same forwarding as ToolDataWritten, but through its own delegate field.
    /// </summary>
    public void DynamicToolDataWritten(int Handle, short errorcode) {
      if (m_DynamicToolDataWrittenDelegate != null)
        m_DynamicToolDataWrittenDelegate(Handle, errorcode);
    }

    internal IDToolEvents_SinkHelper() {
      m_dwCookie = 0;
      m_ToolDataChangedDelegate = null;
      m_ToolDataWrittenDelegate = null;
      m_DynamicToolDataWrittenDelegate = null;
    }
  }

  internal sealed partial class IDToolEvents_EventProvider : IDToolEvents_Event, IDisposable {
    /// <summary>
    /// One container reference serves all three tool events.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    /// <summary>
    /// One list is shared by helpers of all three events, so removal counts cover every tool
    /// subscription together.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;
    /// <summary>
    /// A single connection point serves all three events. It is looked up once and released only
    /// when the shared list empties or Cleanup runs.
    /// </summary>
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Reached from any of the three add methods while disconnected.
    /// </summary>
    private void Init() {
      IConnectionPoint tmp;
      Guid riidEvent = new Guid(
        new byte[]{0xA1, 0x88, 0xCB, 0xB2, 0x70, 0x2A, 0x86, 0x40, 0xAD, 0x9F, 0x12, 0x8A,
          0x53, 0x43, 0x6E, 0x81});
      ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref
      riidEvent, out tmp);
      m_ConnectionPoint = tmp;
      m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Creates a helper that carries only the ToolDataChanged delegate, so that helper ignores the
    /// other two callbacks.
    /// </summary>
    public void add_ToolDataChanged(IDToolEvents_ToolDataChangedEventHandler handler) {
      lock (this) {
        if (m_ConnectionPoint == null)
          Init();
        IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
        int cookie = 0;
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_ToolDataChangedDelegate = handler;
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Compares only the ToolDataChanged delegate of each helper, so a handler is matched only
    /// against the event it was added to.
    /// </summary>
    public void remove_ToolDataChanged(IDToolEvents_ToolDataChangedEventHandler handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDToolEvents_SinkHelper helper =
              (IDToolEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_ToolDataChangedDelegate != null &&
              helper.m_ToolDataChangedDelegate.Equals(handler)) {
            m_aEventSinkHelpers.RemoveAt(index);
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            // The count covers helpers of all three events. Example: with one ToolDataChanged and
            // one ToolDataWritten handler, removing ToolDataChanged sees count 2 and keeps the
            // connection. Removing ToolDataWritten afterwards sees 1 and releases it.
            if (count == 1) {
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// Same pattern as add_ToolDataChanged, but it fills only m_ToolDataWrittenDelegate.
    /// </summary>
    public void add_ToolDataWritten(IDToolEvents_ToolDataWrittenEventHandler handler) {
      lock (this) {
        if (m_ConnectionPoint == null)
          Init();
        IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
        int cookie = 0;
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_ToolDataWrittenDelegate = handler;
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Matches only on m_ToolDataWrittenDelegate, so helpers for the other two events are skipped
    /// by the null check.
    /// </summary>
    public void remove_ToolDataWritten(IDToolEvents_ToolDataWrittenEventHandler handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDToolEvents_SinkHelper helper =
              (IDToolEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_ToolDataWrittenDelegate != null &&
              helper.m_ToolDataWrittenDelegate.Equals(handler)) {
            m_aEventSinkHelpers.RemoveAt(index);
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            // Releases the shared connection only when this helper was the last one of any tool
            // event.
            if (count == 1) {
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// Advises a helper that forwards only DynamicToolDataWritten.
    /// </summary>
    public void add_DynamicToolDataWritten(IDToolEvents_DynamicToolDataWrittenEventHandler
    handler) {
      lock (this) {
        if (m_ConnectionPoint == null)
          Init();
        IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
        int cookie = 0;
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_DynamicToolDataWrittenDelegate = handler;
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Detaches the first helper whose DynamicToolDataWritten delegate equals the handler.
    /// </summary>
    public void remove_DynamicToolDataWritten(IDToolEvents_DynamicToolDataWrittenEventHandler
    handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDToolEvents_SinkHelper helper =
              (IDToolEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_DynamicToolDataWrittenDelegate != null &&
              helper.m_DynamicToolDataWrittenDelegate.Equals(handler)) {
            m_aEventSinkHelpers.RemoveAt(index);
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            // The count covers all three events, so helpers for the other events keep the
            // connection alive.
            if (count == 1) {
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// The cast is checked here. The connection point is looked up later, in Init.
    /// </summary>
    public IDToolEvents_EventProvider(Object container) {
      m_wkConnectionPointContainer = new WeakReference(
      (IConnectionPointContainer)container);
    }

    /// <summary>
    /// Each of the three explicit events routes to its own add and remove pair.
    /// </summary>
    event IDToolEvents_ToolDataChangedEventHandler IDToolEvents_Event.ToolDataChanged {
      add { this.add_ToolDataChanged(value); }
      remove { this.remove_ToolDataChanged(value); }
    }

    event IDToolEvents_ToolDataWrittenEventHandler IDToolEvents_Event.ToolDataWritten {
      add { this.add_ToolDataWritten(value); }
      remove { this.remove_ToolDataWritten(value); }
    }

    event IDToolEvents_DynamicToolDataWrittenEventHandler IDToolEvents_Event.DynamicToolDataWritten {
      add { this.add_DynamicToolDataWritten(value); }
      remove { this.remove_DynamicToolDataWritten(value); }
    }

    /// <summary>
    /// Unadvises helpers of all three events in one pass, then releases the single shared
    /// connection point.
    /// </summary>
    private void Cleanup() {
      lock (this) {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (IDToolEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose() {
      Cleanup();
      GC.SuppressFinalize(this);
    }
  }

  [ClassInterfaceAttribute(ClassInterfaceType.None)]
  [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
  public sealed class IDFunctionsGEvents_SinkHelper : IDFunctionsGEvents {
    /// <summary>
    /// Set once by the provider after Advise. Events that arrive while it is null are dropped.
    /// </summary>
    public IDFunctionsGEvents_GFunctionsChangedEventHandler m_GFunctionsChangedDelegate;
    public int m_dwCookie;

    /// <summary>
    /// The array value is forwarded as an object, with no conversion.
    /// </summary>
    public void GFunctionsChanged(Object vtArrayValue) {
      if (m_GFunctionsChangedDelegate != null)
        m_GFunctionsChangedDelegate(vtArrayValue);
    }

    internal IDFunctionsGEvents_SinkHelper() {
      m_dwCookie = 0;
      m_GFunctionsChangedDelegate = null;
    }
  }

  internal sealed partial class IDFunctionsGEvents_EventProvider : IDFunctionsGEvents_Event, IDisposable {
    /// <summary>
    /// Weak container reference, read each time Init connects.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    private ArrayList m_aEventSinkHelpers;
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Looks up the connection point for this event interface and starts an empty helper list.
    /// </summary>
    private void Init() {
      IConnectionPoint tmp;
      Guid riidEvent = new Guid(
        new byte[]{0x44, 0x66, 0x9C, 0x2F, 0x36, 0x79, 0x56, 0x48, 0xA7, 0xE2, 0xB0, 0x52,
          0xDC, 0x86, 0x4A, 0x16});
      ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref
      riidEvent, out tmp);
      m_ConnectionPoint = tmp;
      m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Advises a new helper per call and records its cookie before adding it to the list.
    /// </summary>
    public void add_GFunctionsChanged(IDFunctionsGEvents_GFunctionsChangedEventHandler
    handler) {
      lock (this) {
        if (m_ConnectionPoint == null)
          Init();
        IDFunctionsGEvents_SinkHelper helper = new IDFunctionsGEvents_SinkHelper();
        int cookie = 0;
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_GFunctionsChangedDelegate = handler;
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Removes the first equal handler only. Later duplicates stay subscribed.
    /// </summary>
    public void remove_GFunctionsChanged(IDFunctionsGEvents_GFunctionsChangedEventHandler
    handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDFunctionsGEvents_SinkHelper helper =
              (IDFunctionsGEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_GFunctionsChangedDelegate != null &&
              helper.m_GFunctionsChangedDelegate.Equals(handler)) {
            m_aEventSinkHelpers.RemoveAt(index);
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            // The last helper was removed, so the connection point is released and the state
            // cleared for a fresh Init.
            if (count == 1) {
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// The cast fails here when the container lacks IConnectionPointContainer.
    /// </summary>
    public IDFunctionsGEvents_EventProvider(Object container) {
      m_wkConnectionPointContainer = new WeakReference(
      (IConnectionPointContainer)container);
    }

    event IDFunctionsGEvents_GFunctionsChangedEventHandler IDFunctionsGEvents_Event.GFunctionsChanged {
      add { this.add_GFunctionsChanged(value); }
      remove { this.remove_GFunctionsChanged(value); }
    }

    /// <summary>
    /// Does nothing when disconnected. Otherwise it unadvises every helper and releases the
    /// connection.
    /// </summary>
    private void Cleanup() {
      lock (this) {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (IDFunctionsGEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose() {
      Cleanup();
      GC.SuppressFinalize(this);
    }
  }

  [ClassInterfaceAttribute(ClassInterfaceType.None)]
  [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
  public sealed class IDFunctionsMEvents_SinkHelper : IDFunctionsMEvents {
    /// <summary>
    /// Null until the provider stores the handler after Advise.
    /// </summary>
    public IDFunctionsMEvents_MFunctionsChangedEventHandler m_MFunctionsChangedDelegate;
    public int m_dwCookie;

    /// <summary>
    /// Forwards the index and value objects in the same order they arrive.
    /// </summary>
    public void MFunctionsChanged(Object vtArrayIndex, Object vtArrayValue) {
      if (m_MFunctionsChangedDelegate != null)
        m_MFunctionsChangedDelegate(vtArrayIndex, vtArrayValue);
    }

    internal IDFunctionsMEvents_SinkHelper() {
      m_dwCookie = 0;
      m_MFunctionsChangedDelegate = null;
    }
  }

  internal sealed partial class IDFunctionsMEvents_EventProvider : IDFunctionsMEvents_Event, IDisposable {
    /// <summary>
    /// Weak container reference used by Init.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    private ArrayList m_aEventSinkHelpers;
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Resets the helper list each time a new connection is made.
    /// </summary>
    private void Init() {
      IConnectionPoint tmp;
      Guid riidEvent = new Guid(
        new byte[]{0x73, 0xC5, 0x5A, 0xE3, 0x4F, 0xA7, 0x9B, 0x46, 0x89, 0xC7, 0xF0, 0x69,
          0x3D, 0x3A, 0x5D, 0xE2});
      ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref
      riidEvent, out tmp);
      m_ConnectionPoint = tmp;
      m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// One helper per call. Duplicate handlers produce duplicate advises.
    /// </summary>
    public void add_MFunctionsChanged(IDFunctionsMEvents_MFunctionsChangedEventHandler
    handler) {
      lock (this) {
        if (m_ConnectionPoint == null)
          Init();
        IDFunctionsMEvents_SinkHelper helper = new IDFunctionsMEvents_SinkHelper();
        int cookie = 0;
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_MFunctionsChangedDelegate = handler;
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Matches on delegate equality and stops at the first hit.
    /// </summary>
    public void remove_MFunctionsChanged(IDFunctionsMEvents_MFunctionsChangedEventHandler
    handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDFunctionsMEvents_SinkHelper helper =
              (IDFunctionsMEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_MFunctionsChangedDelegate != null &&
              helper.m_MFunctionsChangedDelegate.Equals(handler)) {
            m_aEventSinkHelpers.RemoveAt(index);
            // The count was taken before removal, so 1 means the list is now empty and the
            // connection is released.
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            if (count == 1) {
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// Only the cast and the weak reference happen here. Connecting waits for the first add.
    /// </summary>
    public IDFunctionsMEvents_EventProvider(Object container) {
      m_wkConnectionPointContainer = new WeakReference(
      (IConnectionPointContainer)container);
    }

    event IDFunctionsMEvents_MFunctionsChangedEventHandler IDFunctionsMEvents_Event.MFunctionsChanged {
      add { this.add_MFunctionsChanged(value); }
      remove { this.remove_MFunctionsChanged(value); }
    }

    /// <summary>
    /// Unadvises all remaining helpers, releases the connection and nulls both fields.
    /// </summary>
    private void Cleanup() {
      lock (this) {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (IDFunctionsMEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose() {
      Cleanup();
      GC.SuppressFinalize(this);
    }
  }

  [ClassInterfaceAttribute(ClassInterfaceType.None)]
  [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
  public sealed class IDSpindleEvents_SinkHelper : IDSpindleEvents {
    /// <summary>
    /// Assigned by the provider after Advise. While it is null, ValuesChanged does nothing.
    /// </summary>
    public IDSpindleEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;
    public int m_dwCookie;

    /// <summary>
    /// Passes the index and value objects through unchanged.
    /// </summary>
    public void ValuesChanged(Object vtArrayIndex, Object vtArrayValues) {
      if (m_ValuesChangedDelegate != null)
        m_ValuesChangedDelegate(vtArrayIndex, vtArrayValues);
    }

    internal IDSpindleEvents_SinkHelper() {
      m_dwCookie = 0;
      m_ValuesChangedDelegate = null;
    }
  }

  internal sealed partial class IDSpindleEvents_EventProvider : IDSpindleEvents_Event, IDisposable {
    /// <summary>
    /// Weak container reference, read on each Init.
    /// </summary>
    private WeakReference m_wkConnectionPointContainer;
    private ArrayList m_aEventSinkHelpers;
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Looks up the connection point and starts an empty helper list.
    /// </summary>
    private void Init() {
      IConnectionPoint tmp;
      Guid riidEvent = new Guid(
        new byte[]{0x28, 0xAD, 0x5A, 0x80, 0x04, 0x85, 0x0A, 0x4D, 0xBD, 0x08, 0x53, 0xA4,
          0x89, 0x92, 0x94, 0x4F});
      ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref
      riidEvent, out tmp);
      m_ConnectionPoint = tmp;
      m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Each call advises its own helper, so every subscription can be removed on its own.
    /// </summary>
    public void add_ValuesChanged(IDSpindleEvents_ValuesChangedEventHandler handler) {
      lock (this) {
        if (m_ConnectionPoint == null)
          Init();
        IDSpindleEvents_SinkHelper helper = new IDSpindleEvents_SinkHelper();
        int cookie = 0;
        m_ConnectionPoint.Advise(helper, out cookie);
        helper.m_dwCookie = cookie;
        helper.m_ValuesChangedDelegate = handler;
        m_aEventSinkHelpers.Add(helper);
      }
    }

    /// <summary>
    /// Removes and unadvises the first helper whose delegate equals the handler.
    /// </summary>
    public void remove_ValuesChanged(IDSpindleEvents_ValuesChangedEventHandler handler) {
      lock (this) {
        if (m_aEventSinkHelpers == null)
          return;
        int count = m_aEventSinkHelpers.Count;
        for (int index = 0; index < count; ++index) {
          IDSpindleEvents_SinkHelper helper =
              (IDSpindleEvents_SinkHelper)m_aEventSinkHelpers[index];
          if (helper.m_ValuesChangedDelegate != null &&
              helper.m_ValuesChangedDelegate.Equals(handler)) {
            m_aEventSinkHelpers.RemoveAt(index);
            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            // When this was the only helper, the connection point is released and both fields
            // reset.
            if (count == 1) {
              if (Marshal.IsComObject(m_ConnectionPoint))
                Marshal.ReleaseComObject(m_ConnectionPoint);
              m_ConnectionPoint = null;
              m_aEventSinkHelpers = null;
            }
            break;
          }
        }
      }
    }

    /// <summary>
    /// The container must implement IConnectionPointContainer, or this cast throws.
    /// </summary>
    public IDSpindleEvents_EventProvider(Object container) {
      m_wkConnectionPointContainer = new WeakReference(
      (IConnectionPointContainer)container);
    }

    event IDSpindleEvents_ValuesChangedEventHandler IDSpindleEvents_Event.ValuesChanged {
      add { this.add_ValuesChanged(value); }
      remove { this.remove_ValuesChanged(value); }
    }

    /// <summary>
    /// Does nothing when already disconnected, so repeated disposal is harmless.
    /// </summary>
    private void Cleanup() {
      lock (this) {
        if (this.m_ConnectionPoint == null)
          return;
        foreach (IDSpindleEvents_SinkHelper helper in this.m_aEventSinkHelpers)
          this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
        if (Marshal.IsComObject(this.m_ConnectionPoint))
          Marshal.ReleaseComObject(this.m_ConnectionPoint);
        this.m_ConnectionPoint = null;
        this.m_aEventSinkHelpers = null;
      }
    }

    public void Dispose() {
      Cleanup();
      GC.SuppressFinalize(this);
    }
  }

  [ClassInterfaceAttribute(ClassInterfaceType.None)]
  [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
  public sealed class IDNumDirectoryEvents_SinkHelper : IDNumDirectoryEvents {
    /// <summary>
    /// Six delegate slots, one per callback. A null slot makes its callback a no-op.
    /// </summary>
    public IDNumDirectoryEvents_CompletedEventHandler m_CompletedDelegate;
    public IDNumDirectoryEvents_FailedEventHandler m_FailedDelegate;
    public IDNumDirectoryEvents_ReadedFileEventHandler m_ReadedFileDelegate;
    public IDNumDirectoryEvents_DeletedPrgEventHandler m_DeletedPrgDelegate;
    public IDNumDirectoryEvents_DeleteFailedEventHandler m_DeleteFailedDelegate;
    public IDNumDirectoryEvents_MemorySizeEventHandler m_MemorySizeDelegate;
    /// <summary>
    /// Cookie returned by Advise for this helper.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// Takes no arguments and invokes the delegate only when one is set.
    /// </summary>
    public void Completed() {
      if (m_CompletedDelegate != null)
        m_CompletedDelegate();
    }

    /// <summary>
    /// Forwards the sequence and reason values unchanged.
    /// </summary>
    public void Failed(short nSeq, short nReason) {
      if (m_FailedDelegate != null)
        m_FailedDelegate(nSeq, nReason);
    }

    /// <summary>
    /// The comment string is passed on as marshalled, with no null check.
    /// </summary>
    public void ReadedFile(int lPrg, int lFileSize, short bHidden, string lpszComment) {
      if (m_ReadedFileDelegate != null)
        m_ReadedFileDelegate(lPrg, lFileSize, bHidden, lpszComment);
    }

    /// <summary>
    /// Forwards the program number as received.
    /// </summary>
    public void DeletedPrg(int lPrg) {
      if (m_DeletedPrgDelegate != null)
        m_DeletedPrgDelegate(lPrg);
    }

    /// <summary>
    /// Forwards the program number and reason together.
    /// </summary>
    public void DeleteFailed(int lPrg, short nReason) {
      if (m_DeleteFailedDelegate != null)
        m_DeleteFailedDelegate(lPrg, nReason);
    }

    /// <summary>
    /// Both sizes arrive as objects and are passed on without conversion.
    /// </summary>
    public void MemorySize(Object lAvailableSize, Object lUsedSize) {
      if (m_MemorySizeDelegate != null)
        m_MemorySizeDelegate(lAvailableSize, lUsedSize);
    }

    /// <summary>
    /// Starts with every slot null and the cookie 0, so each callback is ignored until its delegate
    /// is stored.
    /// </summary>
    internal IDNumDirectoryEvents_SinkHelper() {
      m_dwCookie = 0;
      m_CompletedDelegate = null;
      m_FailedDelegate = null;
      m_ReadedFileDelegate = null;
      m_DeletedPrgDelegate = null;
      m_DeleteFailedDelegate = null;
      m_MemorySizeDelegate = null;
    }
  }

}
