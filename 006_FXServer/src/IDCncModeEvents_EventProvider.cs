/*
 * Connects .NET handlers to four events of a COM object through one connection point. The
 * constructor only stores the container. The first add_ call runs Init, which finds the connection
 * point and starts an empty sink list. Each add_ call advises a new sink that holds just that
 * handler and keeps the cookie Advise returns. Each remove_ call unadvises the first sink holding
 * an equal handler and releases the connection point once no sinks remain. All four event kinds
 * share the connection point and the list, and every add, remove and cleanup holds the monitor on
 * this instance.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using System.Threading;

namespace FXServer
{
    internal sealed partial class IDCncModeEvents_EventProvider : FXServer.IDCncModeEvents_Event, IDisposable
    {
        /// <summary>
        /// The source object passed to the constructor; Init reads it to find the connection point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Every advised sink across all four event kinds, in the order they were added. It is null
        /// before the first add and again after the last remove or Cleanup.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected. Each add_ checks it to decide whether to run Init, and every
        /// release of the connection point sets it back to null.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point and starts a new, empty sink list. It must run only while
        /// m_ConnectionPoint is null, because replacing the list while sinks exist would lose their
        /// cookies.
        /// </summary>
        private void Init()
        {
            IConnectionPoint pCP = null;
            // These 16 bytes form the id of the outgoing event interface that the container is
            // asked for.
            Guid g = new Guid(new byte[] { 0x4a, 0x62, 2, 0xb5, 0xc9, 0x45, 0x24, 0x48, 0x9e,
                                            0x7b, 0x90, 40, 0xd5, 0x6a, 0x5b, 0x45 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each subscription gets its own sink rather than being combined with earlier handlers.
        /// Adding the same handler twice therefore gives two sinks and two deliveries of each
        /// event.
        /// </summary>
        public void add_ValueChanged(IDCncModeEvents_ValueChangedEventHandler handler)
        {
            // Monitor.Enter(this) takes the same lock as lock(this) in Cleanup, so adds, removes
            // and cleanup never interleave on one instance. The finally block releases the lock
            // even if Advise throws.
            Monitor.Enter(this);
            try
            {
                // The connection point is looked up on the first subscription, and again after the
                // last sink has been removed.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDCncModeEvents_SinkHelper sink = new IDCncModeEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise registers the sink and returns the cookie that Unadvise needs later; if
                // Advise throws, the sink never reaches the list. The handler is stored only after
                // this call, and the sink skips any event whose delegate is still null.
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
        /// Removes at most one sink per call: the first in list order whose ValueChanged delegate
        /// equals the handler. A handler that was never added, or a null handler, matches nothing
        /// and leaves all state unchanged.
        /// </summary>
        public void remove_ValueChanged(IDCncModeEvents_ValueChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is the size before removal. It bounds the scan, and below it tells
                    // whether other sinks will remain.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            IDCncModeEvents_SinkHelper helper = (IDCncModeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Sinks made for the other events have a null ValueChanged delegate,
                            // so they never match here.
                            if (((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(handler)))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with sinks [A for ValueChanged, B for CncModeWritten],
                                // removing A's handler sees count 2, so the connection point stays
                                // for B. Removing B's handler afterwards sees count 1 and falls
                                // through to the release.
                                if (count > 1)
                                {
                                    break;
                                }
                                // ReleaseComObject throws for objects that are not
                                // runtime-callable wrappers, hence the IsComObject check. Nulling
                                // both fields returns the provider to its unconnected state, so
                                // the next add_ runs Init again.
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
        /// Same steps as add_ValueChanged, but the new sink carries only a CncModeWritten handler.
        /// </summary>
        public void add_CncModeWritten(IDCncModeEvents_CncModeWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDCncModeEvents_SinkHelper sink = new IDCncModeEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_CncModeWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same scan as remove_ValueChanged, matched on the CncModeWritten delegate. The connection
        /// point is released only when this was the last sink of any kind.
        /// </summary>
        public void remove_CncModeWritten(IDCncModeEvents_CncModeWrittenEventHandler handler)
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
                            IDCncModeEvents_SinkHelper helper = (IDCncModeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_CncModeWrittenDelegate != null) && helper.m_CncModeWrittenDelegate.Equals(handler)))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
        /// Subscribes a ReadOnceValue handler through its own sink, following add_ValueChanged.
        /// </summary>
        public void add_ReadOnceValue(IDCncModeEvents_ReadOnceValueEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDCncModeEvents_SinkHelper sink = new IDCncModeEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_ReadOnceValueDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first sink whose ReadOnceValue delegate equals the handler.
        /// </summary>
        public void remove_ReadOnceValue(IDCncModeEvents_ReadOnceValueEventHandler handler)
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
                            IDCncModeEvents_SinkHelper helper = (IDCncModeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_ReadOnceValueDelegate != null) && helper.m_ReadOnceValueDelegate.Equals(handler)))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
        /// Subscribes a CncModeWritten2 handler through its own sink, following add_ValueChanged.
        /// </summary>
        public void add_CncModeWritten2(IDCncModeEvents_CncModeWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDCncModeEvents_SinkHelper sink = new IDCncModeEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_CncModeWritten2Delegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first sink whose CncModeWritten2 delegate equals the handler.
        /// </summary>
        public void remove_CncModeWritten2(IDCncModeEvents_CncModeWritten2EventHandler handler)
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
                            IDCncModeEvents_SinkHelper helper = (IDCncModeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_CncModeWritten2Delegate != null) && helper.m_CncModeWritten2Delegate.Equals(handler)))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
        /// Makes no COM call. The cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer.
        /// </summary>
        public IDCncModeEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        /// <summary>
        /// These events are explicit implementations, so += and -= on an IDCncModeEvents_Event
        /// reference go to the add_ and remove_ methods above.
        /// </summary>
        event IDCncModeEvents_ValueChangedEventHandler IDCncModeEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDCncModeEvents_CncModeWrittenEventHandler IDCncModeEvents_Event.CncModeWritten
        {
            add { this.add_CncModeWritten(value); }
            remove { this.remove_CncModeWritten(value); }
        }

        event IDCncModeEvents_ReadOnceValueEventHandler IDCncModeEvents_Event.ReadOnceValue
        {
            add { this.add_ReadOnceValue(value); }
            remove { this.remove_ReadOnceValue(value); }
        }

        event IDCncModeEvents_CncModeWritten2EventHandler IDCncModeEvents_Event.CncModeWritten2
        {
            add { this.add_CncModeWritten2(value); }
            remove { this.remove_CncModeWritten2(value); }
        }

        /// <summary>
        /// Unadvises every remaining sink and releases the connection point under the same lock.
        /// When nothing is connected it returns at once, so a second call does nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDCncModeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// After disposal the provider is unconnected; a later add_ call would run Init and connect
        /// again.
        /// </summary>
        public void Dispose()
        {
            // Calls Cleanup directly, then SuppressFinalize so the runtime does not finalize the
            // object later.
            Cleanup();
            GC.SuppressFinalize(this);
        }

    }
}
