/*
 * Connects .NET handlers to a single ValueChanged event of a COM object through a connection
 * point. The constructor stores the container. The first subscription runs Init to find the
 * connection point and start a sink list. Each subscription advises its own sink and keeps its
 * cookie. Removing the last sink, or calling Cleanup, unadvises and releases the connection point,
 * so a later subscription reconnects. Add, remove and Cleanup all lock this instance.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using System.Threading;

namespace FXServer
{
    internal sealed partial class IDReadMirrorAxisEvents_EventProvider : FXServer.IDReadMirrorAxisEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink per subscription; null while unconnected.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint pCP = null;
            // The id of the outgoing event interface requested from the container.
            Guid g = new Guid(new byte[] { 0x9d, 0xfd, 70, 0x8a, 0x4f, 0x24, 0xcb, 0x4a, 0x89, 0x48, 0x29, 0xdf, 0x6c,
                                            9, 0x2f, 0xba});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void add_ValueChanged(IDReadMirrorAxisEvents_ValueChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDReadMirrorAxisEvents_SinkHelper sink = new IDReadMirrorAxisEvents_SinkHelper();
                int pdwCookie = 0;
                // The cookie is kept on the sink because Unadvise needs it. The handler is set
                // after registration, and the sink ignores events while its delegate is null.
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes only the first sink whose delegate equals the handler, so duplicate
        /// subscriptions need one call each. An unknown or null handler changes nothing.
        /// </summary>
        public void remove_ValueChanged(IDReadMirrorAxisEvents_ValueChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            IDReadMirrorAxisEvents_SinkHelper helper = (IDReadMirrorAxisEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(handler)))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count was taken before RemoveAt. A value above 1 means sinks
                                // remain and the connection point is kept. At 1 the list is now
                                // empty, and both fields are released and nulled.
                                if (count > 1)
                                {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                            if (index >= count)
                            {
                                break;
                            }
                        }

                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }

        }

        /// <summary>
        /// Makes no COM call. The cast fails with InvalidCastException if the object lacks
        /// IConnectionPointContainer.
        /// </summary>
        public IDReadMirrorAxisEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        event IDReadMirrorAxisEvents_ValueChangedEventHandler IDReadMirrorAxisEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Returns at once when unconnected, so repeated calls, such as a second Dispose, do
        /// nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadMirrorAxisEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
