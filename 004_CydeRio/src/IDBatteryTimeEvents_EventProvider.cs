/*
 * Bridges the COM connection-point protocol to two .NET events, ValueChanged and TimeWritten, for
 * an object that acts as an IConnectionPointContainer. The container is held only through a weak
 * reference. The first subscription looks up the connection point for one event interface, and
 * every later add, remove and Cleanup works through that cached point and a shared list of sink
 * helpers. Each handler added gets its own sink, advised separately, whose cookie is kept for
 * Unadvise. When the last sink is removed, or on Dispose, the connection point is released and the
 * provider goes back to its uninitialised state, so a later add starts over with Init.
 */
namespace CydeRio
{ 
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    internal sealed partial class IDBatteryTimeEvents_EventProvider : IDBatteryTimeEvents_Event, IDisposable
    {
        /// <summary>
        /// Weak, so the provider does not keep the COM container alive; Init reads Target, so the
        /// container must still be reachable when the first handler is added.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Sinks for both events, in the order added; null before the first add and again after the
        /// last remove or Cleanup.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point for the event interface named by the GUID and starts a
        /// fresh, empty sink list; it runs only under the lock, from an add method, when no
        /// connection point is held.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid riidEvent;
            riidEvent = new Guid(new Byte[] {135, 188, 184, 17, 167, 2, 235, 65, 149, 119, 71, 199, 140, 221, 0, 246});
            ((IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riidEvent, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Each call creates and advises a new sink even if the same handler is already subscribed,
        /// so adding a handler twice gives two sinks and two callbacks per event.
        /// </summary>
        public void add_ValueChanged(IDBatteryTimeEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDBatteryTimeEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDBatteryTimeEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                // The cookie is the only key Unadvise accepts, so it is stored on the sink for
                // remove and Cleanup.
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_ValueChangedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Removes at most one sink: the first whose ValueChanged delegate equals handler. Sinks
        /// serving TimeWritten have that field null and are skipped, and an unknown handler or a
        /// missing list does nothing.
        /// </summary>
        public void remove_ValueChanged(IDBatteryTimeEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDBatteryTimeEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDBatteryTimeEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_ValueChangedDelegate != null) && (SinkHelper.m_ValueChangedDelegate.Equals(handler) == true))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
                                // count was read before RemoveAt, so 1 means the list is now
                                // empty; with one ValueChanged and one TimeWritten sink, removing
                                // either sees count 2 and keeps the connection point.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                             }
                            index = (index + 1);
                        }
                        while (index < count);
                    }
                }
            }
        }
        /// <summary>
        /// Same steps as add_ValueChanged, with the handler stored in the TimeWritten slot of the
        /// new sink.
        /// </summary>
        public void add_TimeWritten(IDBatteryTimeEvents_TimeWrittenEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDBatteryTimeEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDBatteryTimeEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_TimeWrittenDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Matches on the TimeWritten delegate; delegates compare equal when target and method
        /// match, so a newly built delegate over the same method still removes the subscription.
        /// </summary>
        public void remove_TimeWritten(IDBatteryTimeEvents_TimeWrittenEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDBatteryTimeEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDBatteryTimeEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_TimeWrittenDelegate != null) && (SinkHelper.m_TimeWrittenDelegate.Equals(handler) == true))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while (index < count);
                    }
                }
            }
        }
        /// <summary>
        /// Only stores the container, and no COM call happens until the first add; the cast throws
        /// InvalidCastException if container is not an IConnectionPointContainer.
        /// </summary>
        public IDBatteryTimeEvents_EventProvider (object container)
        {
            m_wkConnectionPointContainer = new WeakReference(((IConnectionPointContainer) container), false);
        }

        /// <summary>
        /// Explicit interface events route += and -= on IDBatteryTimeEvents_Event to the add and
        /// remove methods above.
        /// </summary>
        event IDBatteryTimeEvents_ValueChangedEventHandler IDBatteryTimeEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDBatteryTimeEvents_TimeWrittenEventHandler IDBatteryTimeEvents_Event.TimeWritten
        {
            add { this.add_TimeWritten(value); }
            remove { this.remove_TimeWritten(value); }
        }

        /// <summary>
        /// Unadvises every remaining sink by its cookie, then releases the connection point; the
        /// early return makes a second call, or a call with nothing subscribed, do nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDBatteryTimeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Dispose runs the clean-up: every sink is unadvised and the connection point released;
            // finalization is then suppressed.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
