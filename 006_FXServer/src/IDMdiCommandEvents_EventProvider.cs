/*
 * Turns the COM source's CommandWritten calls into a .NET event. Each add creates an
 * IDMdiCommandEvents_SinkHelper holding the delegate, advises it on a connection point that Init
 * looks up lazily, and records it with its cookie. Removing the last handler or calling Dispose
 * unadvises, releases the connection point and drops the list. The next add then starts over
 * through Init.
 */
namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    /// <summary>
    /// This class processes events for the IDMdiCommandEvents sink interface
    /// and forwards them as events to a client.
    /// </summary>
    internal sealed class IDMdiCommandEvents_EventProvider : IDMdiCommandEvents_Event, IDisposable
    {
        #region Constructors

        public IDMdiCommandEvents_EventProvider(object ConnectionPointContainer_src)
        {
            // Only the container is kept; the cast throws InvalidCastException when the source
            // does not implement IConnectionPointContainer.
            this.m_ConnectionPointContainer = (IConnectionPointContainer)ConnectionPointContainer_src;
        }

        #endregion

        #region IDMdiCommandEvents_Event implementation

        /// <summary>
        /// CommandWritten is the only event, so every sink in the list belongs to it.
        /// </summary>
        public event IDMdiCommandEvents_CommandWrittenEventHandler CommandWritten
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDMdiCommandEvents_SinkHelper eventSink = new IDMdiCommandEvents_SinkHelper();
                    int cookie = 0;
                    // Each handler gets its own connection. The cookie is stored on its sink for
                    // the later Unadvise.
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_CommandWrittenDelegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDMdiCommandEvents_SinkHelper eventSinkHelper = (IDMdiCommandEvents_SinkHelper)m_aEventSinkHelpers[index];
                            // Only the first sink whose delegate equals the removed one goes. A
                            // handler added twice needs two removals, and one never added changes
                            // nothing.
                            if (eventSinkHelper.m_CommandWrittenDelegate != null && eventSinkHelper.m_CommandWrittenDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                // The count is taken before removal, so 1 means this was the last
                                // sink. The COM connection point is then released and both fields
                                // are nulled.
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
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
        }

        #endregion

        #region IDisposable

        /// <summary>
        /// Unadvises every stored cookie and releases the connection point. It returns at once when
        /// nothing is connected, so repeated Dispose calls do nothing more.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDMdiCommandEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>IDisposable.Dispose method.</summary>
        public void Dispose()
        {
            // Take this object off the finalisation queue and prevent finalisation
            // to avoid duplicated efforts.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Helper methods

        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            // The fixed interface ID looked up by FindConnectionPoint; a different value selects a
            // different connection point.
            Guid eventsGuid = new Guid( 0x21a620cb, 0x69d9, 
                                        0x46f9, 0x8b, 0xbd, 
				                        0x4f, 0xff, 0x57, 0x78, 0xc9, 0x7a );

            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
            this.m_ConnectionPoint = tempConnectionPoint;

            this.m_aEventSinkHelpers = new ArrayList();
        }
        #endregion

        #region Private Data Members
        System.Runtime.InteropServices.ComTypes.IConnectionPointContainer   m_ConnectionPointContainer;
        /// <summary>
        /// Null before the first add and after a teardown, always together with m_ConnectionPoint.
        /// </summary>
        System.Collections.ArrayList                                        m_aEventSinkHelpers;
        System.Runtime.InteropServices.ComTypes.IConnectionPoint            m_ConnectionPoint;
        #endregion
    };
}
