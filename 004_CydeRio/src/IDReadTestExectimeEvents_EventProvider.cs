/*
 * Lets .NET handlers subscribe to the ValueChanged notification of a COM object's connection
 * point. The connection point is found on the first add. Each add registers a new sink helper
 * through Advise and stores it with its cookie. A remove call unadvises the first matching helper
 * and releases the connection point when no helpers remain. Dispose unadvises the rest. Every
 * change happens under a lock on the instance.
 */
namespace CydeRio
{
    internal sealed partial class IDReadTestExectimeEvents_EventProvider : IDReadTestExectimeEvents_Event, System.IDisposable
    {
        /// <summary>
        /// A weak reference to the container object, so this provider does not keep the COM object
        /// alive by itself. Init reads it through Target.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer = null;
        /// <summary>
        /// Registered helpers, each holding one delegate and its cookie. The list is null whenever
        /// no connection point is held.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers = null;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Gets the connection point for the event interface named by riid and starts an empty list
        /// of helpers.
        /// </summary>
        private void Init()
        {
            // find the connection point
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint;
            System.Guid riid = new System.Guid(new System.Byte[]{0xdc,0xe2,0x2,0x4b,0x72,0x80,0x21,0x49,0x81,0xfc,0x11,0xdc,0x5c,0x90,0x7,0x36});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;

            // create a list to hold sink helpers
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Every call registers a separate sink, so adding the same handler twice makes it run
        /// twice per event.
        /// </summary>
        public void add_ValueChanged(CydeRio.IDReadTestExectimeEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                // The connection point is looked up again whenever none is held, which covers the
                // first use and any add after everything was removed.
                if (this.m_ConnectionPoint == null)
                    this.Init();

                IDReadTestExectimeEvents_SinkHelper EventSinkHelper = new IDReadTestExectimeEvents_SinkHelper();

                int dwCookie;
                this.m_ConnectionPoint.Advise(EventSinkHelper, out dwCookie);
                EventSinkHelper.m_dwCookie = dwCookie;
                EventSinkHelper.m_ValueChangedDelegate = EventDelegate;

                // save sink helper for later
                this.m_aEventSinkHelpers.Add(EventSinkHelper);
            }
        }

        /// <summary>
        /// Unadvises and removes the first helper whose delegate equals the argument. A delegate
        /// that was never added leaves the state unchanged.
        /// </summary>
        public void remove_ValueChanged(CydeRio.IDReadTestExectimeEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int nCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0;  i < nCount; i++)
                    {
                        IDReadTestExectimeEvents_SinkHelper EventSinkHelper = (IDReadTestExectimeEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (EventSinkHelper.m_ValueChangedDelegate != null && EventSinkHelper.m_ValueChangedDelegate.Equals(EventDelegate) == true)
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                            // The count was read before RemoveAt, so 1 means the removed helper
                            // was the last one, and both fields are reset to null.
                            if (nCount == 1)
                            {
                                // clean up the connection point
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Exiting here undoes one registration per call and avoids reading the
                            // indexes that shifted after RemoveAt.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The cast raises InvalidCastException when the object offers no connection points.
        /// </summary>
        public IDReadTestExectimeEvents_EventProvider(System.Object RefedObject)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RefedObject);
        }


        #region "IDisposable "

        /// <summary>
        /// The interface event's add and remove accessors are routed through the locked methods
        /// above.
        /// </summary>
        event IDReadTestExectimeEvents_ValueChangedEventHandler IDReadTestExectimeEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises each remaining sink and releases the connection point. When nothing is
        /// connected it returns at once, so a second call does nothing.
        /// </summary>
        private void CleanUp()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadTestExectimeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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

            // The garbage collector will not finalize the object after the explicit cleanup.
            System.GC.SuppressFinalize(this);
        }

        #endregion


    }
}
