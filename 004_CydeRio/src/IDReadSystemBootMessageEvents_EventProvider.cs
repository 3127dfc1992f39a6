/*
 * Binds .NET handlers to the ValueChanged notification of a COM object's connection point. The
 * first subscription looks up the connection point. Every add creates a sink helper, registers it
 * with Advise, and records it with its cookie. A remove call unadvises one matching helper, and
 * removing the last helper releases the connection point. Dispose unadvises all helpers that
 * remain. Every operation locks on the instance, because the list and the connection point are
 * shared between them.
 */
namespace CydeRio
{


    internal sealed partial class IDReadSystemBootMessageEvents_EventProvider : IDReadSystemBootMessageEvents_Event, System.IDisposable
    {
        // keep a weak reference to the COM object so we don't interfere with garbage collections
        private System.WeakReference m_wkConnectionPointContainer = null;
        /// <summary>
        /// Holds the registered helpers in the order they were added. It is null when no connection
        /// point is held.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers = null;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Obtains the connection point for the interface ID in riid from the weakly held container
        /// and starts a new, empty list.
        /// </summary>
        private void Init()
        {
            // find the connection point
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint;
            System.Guid riid = new System.Guid(new System.Byte[]{0x13,0x7,0x9e,0xce,0x8f,0x73,0x68,0x46,0xb2,0xd1,0x4a,0x6e,0xf0,0x47,0xc6,0x1e});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;

            // create a list to hold sink helpers
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// A separate registration is created per call, so duplicates are kept and each one
        /// receives every event.
        /// </summary>
        public void add_ValueChanged(CydeRio.IDReadSystemBootMessageEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                // A null connection point triggers Init, whether this is the first add or an add
                // after a full unsubscribe.
                if (this.m_ConnectionPoint == null)
                    this.Init();

                IDReadSystemBootMessageEvents_SinkHelper EventSinkHelper = new IDReadSystemBootMessageEvents_SinkHelper();

                int dwCookie;
                this.m_ConnectionPoint.Advise(EventSinkHelper, out dwCookie);
                EventSinkHelper.m_dwCookie = dwCookie;
                EventSinkHelper.m_ValueChangedDelegate = EventDelegate;

                // save sink helper for later
                this.m_aEventSinkHelpers.Add(EventSinkHelper);
            }
        }

        /// <summary>
        /// Searches the helpers in order and undoes the first registration whose delegate equals
        /// the argument. Without a match, nothing happens.
        /// </summary>
        public void remove_ValueChanged(CydeRio.IDReadSystemBootMessageEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int nCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0;  i < nCount; i++)
                    {
                        IDReadSystemBootMessageEvents_SinkHelper EventSinkHelper = (IDReadSystemBootMessageEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (EventSinkHelper.m_ValueChangedDelegate != null && EventSinkHelper.m_ValueChangedDelegate.Equals(EventDelegate) == true)
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                            // nCount holds the size before removal, so a value of 1 means that
                            // helper was the last one, and the shared state is released.
                            if (nCount == 1)
                            {
                                // clean up the connection point
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Breaking right after the removal keeps the loop from using shifted
                            // indexes and limits the call to one registration.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Rejects, through the cast, any object that is not a connection point container.
        /// </summary>
        public IDReadSystemBootMessageEvents_EventProvider(System.Object RefedObject)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RefedObject);
        }
        #region "IDisposable "

        /// <summary>
        /// The += and -= operators on the interface event go through the public accessor methods.
        /// </summary>
        event IDReadSystemBootMessageEvents_ValueChangedEventHandler IDReadSystemBootMessageEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every cookie still stored and releases the connection point. The early return
        /// makes repeated calls safe no-ops.
        /// </summary>
        private void CleanUp()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadSystemBootMessageEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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

            // Finalization is skipped once the explicit cleanup has run.
            System.GC.SuppressFinalize(this);
        }

        #endregion

    }
}
