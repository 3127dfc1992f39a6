/*
 * Lets .NET code subscribe to the ValueChanged notification of a COM object's connection point.
 * The first add finds the connection point. Each add registers a fresh sink helper with Advise and
 * keeps it, with its cookie, in a list. A remove call unadvises the first helper holding the given
 * delegate and releases the connection point when the list becomes empty. Dispose unadvises
 * whatever is left. A lock on the instance covers every change to this shared state.
 */
namespace CydeRio
{


    internal sealed partial class IDReadGroupSynchronisationEvents_EventProvider : IDReadGroupSynchronisationEvents_Event, System.IDisposable
    {
        // keep a weak reference to the COM object so we don't interfere with garbage collections
        private System.WeakReference m_wkConnectionPointContainer = null;
        /// <summary>
        /// The list is non-null exactly while the connection point is held. Each entry is one
        /// helper holding one delegate and one cookie.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers = null;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Fetches the connection point for the interface ID in riid from the container reached
        /// through the weak reference, and resets the sink list.
        /// </summary>
        private void Init()
        {
            // find the connection point
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint;
            System.Guid riid = new System.Guid(new System.Byte[]{0xf4,0x94,0x9a,0xea,0xce,0x95,0x13,0x47,0xa1,0xe9,0xf0,0x2b,0xf8,0x5d,0x2c,0xa5});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;

            // create a list to hold sink helpers
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// There is no check for duplicates, so each call adds another registration, and a handler
        /// added twice runs twice per event.
        /// </summary>
        public void add_ValueChanged(CydeRio.IDReadGroupSynchronisationEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                // When nothing is currently connected, the connection point is looked up again,
                // and this includes the case where an earlier remove released it.
                if (this.m_ConnectionPoint == null)
                    this.Init();

                IDReadGroupSynchronisationEvents_SinkHelper EventSinkHelper = new IDReadGroupSynchronisationEvents_SinkHelper();

                int dwCookie;
                this.m_ConnectionPoint.Advise(EventSinkHelper, out dwCookie);
                EventSinkHelper.m_dwCookie = dwCookie;
                EventSinkHelper.m_ValueChangedDelegate = EventDelegate;

                // save sink helper for later
                this.m_aEventSinkHelpers.Add(EventSinkHelper);
            }
        }

        /// <summary>
        /// Only a helper whose delegate equals the argument is removed and unadvised. If none
        /// matches, the call changes nothing.
        /// </summary>
        public void remove_ValueChanged(CydeRio.IDReadGroupSynchronisationEvents_ValueChangedEventHandler EventDelegate)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int nCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0;  i < nCount; i++)
                    {
                        IDReadGroupSynchronisationEvents_SinkHelper EventSinkHelper = (IDReadGroupSynchronisationEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (EventSinkHelper.m_ValueChangedDelegate != null && EventSinkHelper.m_ValueChangedDelegate.Equals(EventDelegate) == true)
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(EventSinkHelper.m_dwCookie);
                            // The count was read before RemoveAt. If there were three helpers, the
                            // last removal sees 1 and clears both the connection point and the
                            // list.
                            if (nCount == 1)
                            {
                                // clean up the connection point
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // The loop ends after one match, so a single call never removes more
                            // than one registration.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The constructor throws InvalidCastException when the object is not an
        /// IConnectionPointContainer.
        /// </summary>
        public IDReadGroupSynchronisationEvents_EventProvider(System.Object RefedObject)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RefedObject);
        }
        #region "IDisposable "

        /// <summary>
        /// Event subscription through the interface is routed to the locked add and remove methods
        /// above.
        /// </summary>
        event IDReadGroupSynchronisationEvents_ValueChangedEventHandler IDReadGroupSynchronisationEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every remaining sink, then releases the connection point. It returns
        /// immediately when nothing is connected, so calling it twice is harmless.
        /// </summary>
        private void CleanUp()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadGroupSynchronisationEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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

            // The object is not finalized once this explicit cleanup has run.
            System.GC.SuppressFinalize(this);
        }

        #endregion

    }
}
