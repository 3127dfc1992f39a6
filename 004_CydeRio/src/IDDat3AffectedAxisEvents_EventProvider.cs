/*
 * Wraps a COM object's connection point so .NET handlers can subscribe to its two notifications,
 * ValueChanged and Written. Each add call creates a new sink helper, registers it with the
 * connection point through Advise, and keeps it in a list together with the cookie it got back.
 * The connection point is looked up only when the first handler is added. Remove calls and Dispose
 * use the stored cookies to Unadvise sinks, and the connection point is released once no sinks
 * remain. Every public entry point locks on the instance, so subscription changes made from
 * different threads run one at a time.
 */
namespace CydeRio
{


    internal sealed partial class IDDat3AffectedAxisEvents_EventProvider : IDDat3AffectedAxisEvents_Event, System.IDisposable
    {
        // keep a weak reference to the COM object so we don't interfere with garbage collections
        private System.WeakReference m_wkConnectionPointContainer = null;
        /// <summary>
        /// One list holds the sink helpers for both ValueChanged and Written subscriptions, in the
        /// order they were added. It is null until the first add and is set back to null whenever
        /// the connection point is released.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers = null;
        /// <summary>
        /// The connection point is null before the first subscription and after the last one is
        /// removed. The add methods test this field to decide whether Init has to run again.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Asks the container for the connection point of the outgoing interface identified by
        /// riid, then starts an empty sink list. It dereferences the weak reference's Target
        /// directly, so it depends on the COM object still being alive when the first handler is
        /// added.
        /// </summary>
        private void Init()
        {
            // find the connection point
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint;
            // Under the IConnectionPointContainer contract, this GUID is the interface ID of the
            // event interface whose connection point is requested.
            System.Guid riid = new System.Guid(new System.Byte[]{0xfd,0xa6,0xda,0xb5,0xdf,0xd,0xd7,0x4f,0x94,0xf8,0x97,0x97,0x67,0xf0,0x4c,0x89});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;

            // create a list to hold sink helpers
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call creates its own sink helper and its own Advise cookie, even when the same
        /// delegate was added before. Adding one handler twice therefore makes the COM source call
        /// it twice per event.
        /// </summary>
        public void add_ValueChanged(CydeRio.IDDat3AffectedAxisEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                // This lazy setup also runs again after a remove or Dispose has released the
                // connection point, so subscribing after a full unsubscribe works.
                if (this.m_ConnectionPoint == null)
                    this.Init();

                IDDat3AffectedAxisEvents_SinkHelper EventSinkHelper = new IDDat3AffectedAxisEvents_SinkHelper();

                int dwCookie;
                // Advise returns the cookie that Unadvise needs later, so it is stored on the
                // helper before the helper goes into the list.
                this.m_ConnectionPoint.Advise(EventSinkHelper, out dwCookie);
                EventSinkHelper.m_dwCookie = dwCookie;
                EventSinkHelper.m_ValueChangedDelegate = EventDelegate;

                // save sink helper for later
                this.m_aEventSinkHelpers.Add(EventSinkHelper);
            }
        }

        /// <summary>
        /// Removes only the first helper whose ValueChanged delegate equals the argument. Helpers
        /// created for Written have a null ValueChanged delegate, so they are skipped. A delegate
        /// that was never added, or a call made before any add, leaves everything unchanged.
        /// </summary>
        public void remove_ValueChanged(CydeRio.IDDat3AffectedAxisEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // nCount is the size before removal, so nCount == 1 means the list is now
                    // empty. For example, with one ValueChanged and one Written subscription,
                    // nCount is 2 and the connection point stays; removing the second one later
                    // finds nCount 1 and releases it.
                    int nCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0;  i < nCount; i++)
                    {
                        IDDat3AffectedAxisEvents_SinkHelper EventSinkHelper = (IDDat3AffectedAxisEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (EventSinkHelper.m_ValueChangedDelegate != null && EventSinkHelper.m_ValueChangedDelegate.Equals(EventDelegate) == true)
                        {
                            // The helper is taken out of the list before Unadvise runs. If
                            // Unadvise throws, the helper is already gone from the list and the
                            // connection point is not released.
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                            if (nCount == 1)
                            {
                                // clean up the connection point
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Stopping after the first match keeps the loop from reading indexes
                            // that shifted after RemoveAt. It also means each call undoes only one
                            // add of a duplicated handler.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Works like add_ValueChanged, but the delegate goes into the helper's Written slot. The
        /// helper shares the same list and connection point.
        /// </summary>
        public void add_Written(CydeRio.IDDat3AffectedAxisEvents_WrittenEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();

                IDDat3AffectedAxisEvents_SinkHelper EventSinkHelper = new IDDat3AffectedAxisEvents_SinkHelper();

                int dwCookie;
                this.m_ConnectionPoint.Advise(EventSinkHelper, out dwCookie);
                EventSinkHelper.m_dwCookie = dwCookie;
                EventSinkHelper.m_WrittenDelegate = EventDelegate;

                // save sink helper for later
                this.m_aEventSinkHelpers.Add(EventSinkHelper);
            }
        }

        /// <summary>
        /// Matches helpers on the Written delegate only. Removing the last remaining helper, of
        /// either kind, releases the shared connection point.
        /// </summary>
        public void remove_Written(CydeRio.IDDat3AffectedAxisEvents_WrittenEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int nCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0;  i < nCount; i++)
                    {
                        IDDat3AffectedAxisEvents_SinkHelper EventSinkHelper = (IDDat3AffectedAxisEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (EventSinkHelper.m_WrittenDelegate != null && EventSinkHelper.m_WrittenDelegate.Equals(EventDelegate) == true)
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                            if (nCount == 1)
                            {
                                // clean up the connection point
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The cast throws InvalidCastException when the object is not a connection point
        /// container, so a provider cannot be built for an object without events.
        /// </summary>
        public IDDat3AffectedAxisEvents_EventProvider(System.Object RefedObject)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RefedObject);
        }
        #region "IDisposable "

        /// <summary>
        /// Explicit interface events send the += and -= operators to the public add and remove
        /// methods, so both paths share the same locking and bookkeeping.
        /// </summary>
        event IDDat3AffectedAxisEvents_ValueChangedEventHandler IDDat3AffectedAxisEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDDat3AffectedAxisEvents_WrittenEventHandler IDDat3AffectedAxisEvents_Event.Written
        {
            add { this.add_Written(value); }
            remove { this.remove_Written(value); }
        }

        /// <summary>
        /// Unadvises every remaining sink by its cookie, then releases the connection point and
        /// drops the list. It returns at once when nothing is connected, so calling it again, or
        /// calling it when nothing was ever added, does nothing.
        /// </summary>
        private void CleanUp()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDDat3AffectedAxisEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Dispose runs the clean-up: every sink is unadvised and the connection point released;
            // finalization is then suppressed.
            this.CleanUp();

            // This tells the garbage collector not to run a finalizer for this object after the
            // explicit cleanup.
            System.GC.SuppressFinalize(this);
        }

        #endregion

    }
}
