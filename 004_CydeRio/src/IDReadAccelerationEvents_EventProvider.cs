/*
 * Lets .NET handlers subscribe to the ValueChanged notification of a COM object's connection
 * point. The connection point is found the first time a handler is added. Each add registers a new
 * sink helper with Advise and keeps it, with its cookie, in a list. A remove call unadvises the
 * matching helper, and when the list becomes empty the connection point is released. Dispose does
 * the same for every remaining helper. All changes are made under a lock on the instance.
 */
namespace CydeRio
{


    internal sealed partial class IDReadAccelerationEvents_EventProvider : IDReadAccelerationEvents_Event, System.IDisposable
    {
        // keep a weak reference to the COM object so we don't interfere with garbage collections
        private System.WeakReference m_wkConnectionPointContainer = null;
        /// <summary>
        /// The list is null both before the first subscription and after the last one is gone. Each
        /// entry pairs one delegate with one Advise cookie.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers = null;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Relies on the weakly referenced container still being reachable. It fetches the
        /// connection point for the event interface named by riid.
        /// </summary>
        private void Init()
        {
            // find the connection point
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint;
            System.Guid riid = new System.Guid(new System.Byte[]{0x13,0xd8,0x91,0x8d,0x4,0x37,0x9,0x43,0x90,0x35,0xd1,0x64,0xbd,0xf,0x96,0xc4});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;

            // create a list to hold sink helpers
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// A new helper and cookie are made on every call, so adding the same handler twice gives
        /// two registrations and two calls per event.
        /// </summary>
        public void add_ValueChanged(CydeRio.IDReadAccelerationEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                // A null connection point means nothing is connected yet, or everything was
                // removed earlier. In both cases Init restores the connection point and an empty
                // list.
                if (this.m_ConnectionPoint == null)
                    this.Init();

                IDReadAccelerationEvents_SinkHelper EventSinkHelper = new IDReadAccelerationEvents_SinkHelper();

                int dwCookie;
                this.m_ConnectionPoint.Advise(EventSinkHelper, out dwCookie);
                EventSinkHelper.m_dwCookie = dwCookie;
                EventSinkHelper.m_ValueChangedDelegate = EventDelegate;

                // save sink helper for later
                this.m_aEventSinkHelpers.Add(EventSinkHelper);
            }
        }

        /// <summary>
        /// Removes the first helper whose delegate equals the argument and unadvises it. If no
        /// helper matches, or nothing was ever added, nothing changes.
        /// </summary>
        public void remove_ValueChanged(CydeRio.IDReadAccelerationEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int nCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0;  i < nCount; i++)
                    {
                        IDReadAccelerationEvents_SinkHelper EventSinkHelper = (IDReadAccelerationEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (EventSinkHelper.m_ValueChangedDelegate != null && EventSinkHelper.m_ValueChangedDelegate.Equals(EventDelegate) == true)
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                            // nCount was read before RemoveAt, so the value 1 means that helper
                            // was the last one. With two handlers, the first removal sees 2 and
                            // keeps the connection point, and the second sees 1 and releases it.
                            if (nCount == 1)
                            {
                                // clean up the connection point
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Leaving the loop right after RemoveAt avoids indexes that have
                            // shifted, and it removes only one registration per call.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The cast fails with InvalidCastException when the object does not expose
        /// IConnectionPointContainer.
        /// </summary>
        public IDReadAccelerationEvents_EventProvider(System.Object RefedObject)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RefedObject);
        }
        #region "IDisposable "

        /// <summary>
        /// Subscriptions made through the interface event are sent to the public add and remove
        /// methods.
        /// </summary>
        event IDReadAccelerationEvents_ValueChangedEventHandler IDReadAccelerationEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every stored cookie, then releases the connection point. When nothing is
        /// connected it returns early, so repeated calls do no harm.
        /// </summary>
        private void CleanUp()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadAccelerationEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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

            // This stops the garbage collector from finalizing the object after the explicit
            // cleanup.
            System.GC.SuppressFinalize(this);
        }

        #endregion

    }
}
