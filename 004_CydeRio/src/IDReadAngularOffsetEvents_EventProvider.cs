/*
 * Connects .NET handlers to the ValueChanged notification of a COM object's connection point. The
 * first add looks up the connection point. After that, each add creates a sink helper, registers
 * it with Advise, and records it with its cookie. A remove call unadvises one matching helper and
 * releases the connection point once none remain. Dispose unadvises everything still registered.
 * Access to the list and the connection point is serialised by locking on the instance.
 */
namespace CydeRio
{


    internal sealed partial class IDReadAngularOffsetEvents_EventProvider : IDReadAngularOffsetEvents_Event, System.IDisposable
    {
        // keep a weak reference to the COM object so we don't interfere with garbage collections
        private System.WeakReference m_wkConnectionPointContainer = null;
        /// <summary>
        /// Each sink helper in this list holds one subscribed delegate and its cookie. The list
        /// exists only while the connection point is held.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers = null;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Looks up the connection point through the container's Target, using the interface ID in
        /// riid, and resets the sink list.
        /// </summary>
        private void Init()
        {
            // find the connection point
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint;
            System.Guid riid = new System.Guid(new System.Byte[]{0x82,0xd3,0x26,0xd1,0x5,0xad,0x1f,0x42,0x9b,0xd4,0xa8,0x1f,0xbd,0x92,0x6a,0xc5});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;

            // create a list to hold sink helpers
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Every call makes its own registration, so a handler added twice is invoked twice for
        /// each event.
        /// </summary>
        public void add_ValueChanged(CydeRio.IDReadAngularOffsetEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                // The connection point is null both before first use and after the last handler
                // was removed, and either case triggers a fresh Init.
                if (this.m_ConnectionPoint == null)
                    this.Init();

                IDReadAngularOffsetEvents_SinkHelper EventSinkHelper = new IDReadAngularOffsetEvents_SinkHelper();

                int dwCookie;
                this.m_ConnectionPoint.Advise(EventSinkHelper, out dwCookie);
                EventSinkHelper.m_dwCookie = dwCookie;
                EventSinkHelper.m_ValueChangedDelegate = EventDelegate;

                // save sink helper for later
                this.m_aEventSinkHelpers.Add(EventSinkHelper);
            }
        }

        /// <summary>
        /// Looks for the first helper whose delegate equals the argument, then removes and
        /// unadvises it. An unknown delegate leaves the state as it was.
        /// </summary>
        public void remove_ValueChanged(CydeRio.IDReadAngularOffsetEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int nCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0;  i < nCount; i++)
                    {
                        IDReadAngularOffsetEvents_SinkHelper EventSinkHelper = (IDReadAngularOffsetEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (EventSinkHelper.m_ValueChangedDelegate != null && EventSinkHelper.m_ValueChangedDelegate.Equals(EventDelegate) == true)
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                            // Because nCount was taken before the removal, a value of 1 means the
                            // list is now empty, so the connection point and the list are released
                            // together.
                            if (nCount == 1)
                            {
                                // clean up the connection point
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Only one registration is undone per call, and the loop never reads
                            // indexes that shifted after RemoveAt.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Casting to IConnectionPointContainer here makes a wrong object fail at construction time
        /// instead of at the first subscription.
        /// </summary>
        public IDReadAngularOffsetEvents_EventProvider(System.Object RefedObject)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RefedObject);
        }
        #region "IDisposable "

        /// <summary>
        /// The interface event's accessors go through the same locked add and remove methods.
        /// </summary>
        event IDReadAngularOffsetEvents_ValueChangedEventHandler IDReadAngularOffsetEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every stored cookie and releases the connection point. The early return makes
        /// a second call, or a call with nothing connected, a no-op.
        /// </summary>
        private void CleanUp()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadAngularOffsetEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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

            // This prevents finalization after the explicit cleanup.
            System.GC.SuppressFinalize(this);
        }

        #endregion

    }
}
