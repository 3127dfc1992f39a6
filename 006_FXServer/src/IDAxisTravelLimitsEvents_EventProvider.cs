using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;


namespace FXServer
{
    internal sealed partial class IDAxisTravelLimitsEvents_EventProvider : FXServer.IDAxisTravelLimitsEvents_Event, IDisposable
    {
        /// <summary>
        /// Cast once from the object passed to the constructor; Init asks it for the connection
        /// point on the first subscription.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per subscribed delegate, each advised separately with its own cookie.
        /// Null before the first add and again after the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null until the first add, and set back to null when the last helper is removed, so the
        /// next add calls Init again.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs under the lock from an add method, only while the connection point is null. A
        /// failing FindConnectionPoint throws here, before any field is changed, so a later add can
        /// try again.
        /// </summary>
        private void Init()
        {
            // Finding a connection point for IDAxisTravelLimitsEvents.
            IConnectionPoint connectionPoint = null;

            // Interface identifier of the event interface whose connection point is looked up; it
            // has to match the server's outgoing interface or no connection point is found.
            Guid eventsGuid = new Guid(new byte[] { 0xb8, 0x36, 0x7e, 0x7b, 0x2d, 0x77, 0x90, 0x4c, 0xa5, 0x6d, 0x66, 0xf6, 0xb5, 0x8f, 0x3b, 0x80 });
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);

            // Set our private IConnectionPoint now that we have successfully found the interface.
            m_ConnectionPoint = connectionPoint;

            // Intialize our internal array list to hold the references to all the generated sink helpers.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Each add advises a new helper, so adding the same delegate twice gives two server
        /// connections and two calls per event.
        /// </summary>
        public void add_DynValueChanged(IDAxisTravelLimitsEvents_DynValueChangedEventHandler eventSink)
        {
            // Locks on this instance so that add, remove and Init cannot interleave and the list
            // and connection point stay in step.
            Monitor.Enter(this);

            try
            {
                if (m_ConnectionPoint == null)
                    Init();

                // Creation of the helper class that implements the actual sink interface.
                FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = new FXServer.IDAxisTravelLimitsEvents_SinkHelper();
                int cookie = 0;

                // Advise happens before the helper is added to the list. If it throws, nothing is
                // recorded and the lock is still released by the finally block.
                m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie is what Unadvise needs later; without it the connection can't be torn
                // down.
                helper.m_dwCookie = cookie;

                // Set the callback.
                helper.m_DynValueChangedDelegate = eventSink;

                // Keep track of all the sinks that need to be released when releasing
                // ourselves as an event provider.
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes only the first helper whose delegate of this kind equals the one given. A
        /// delegate that was never added is ignored.
        /// </summary>
        public void remove_DynValueChanged(IDAxisTravelLimitsEvents_DynValueChangedEventHandler eventSink)
        {
            Monitor.Enter(this);

            try
            {
                // Find the helper that handles this sink.
                if (m_aEventSinkHelpers != null)
                {
                    // Count is taken before RemoveAt; the loop always breaks right after a
                    // removal, so the stale count never indexes past the end.
                    int numHelpers = m_aEventSinkHelpers.Count;

                    for (int index = 0; index < numHelpers; index++)
                    {
                        FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = (FXServer.IDAxisTravelLimitsEvents_SinkHelper)m_aEventSinkHelpers[index];

                        // Helpers that carry a different event's delegate have this field null and
                        // are skipped, since all events share one list.
                        if (helper.m_DynValueChangedDelegate != null && helper.m_DynValueChangedDelegate.Equals(eventSink))
                        {
                            // Remove the helper to the collection of active helpers.
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            // if the collection is empty then we should release the connectionpoint.
                            if (numHelpers == 1)
                            {
                                // Release the ConnectionPoint only if we are not publishing events anymore.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                // With the list emptied, both fields go back to null so the
                                // provider returns to its state before the first add.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // Stops after one match, so one remove undoes one add even when the
                            // same delegate was added more than once.
                            break;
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
        /// Same pattern as add_DynValueChanged, but the helper carries the StaticValueChanged
        /// delegate.
        /// </summary>
        public void add_StaticValueChanged(IDAxisTravelLimitsEvents_StaticValueChangedEventHandler eventSink)
        {
            Monitor.Enter(this);

            try
            {
                if (m_ConnectionPoint == null)
                    Init();

                // Creation of the helper class that implements the actual sink interface.
                FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = new FXServer.IDAxisTravelLimitsEvents_SinkHelper();
                int cookie = 0;

                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;

                // Set the callback.
                helper.m_StaticValueChangedDelegate = eventSink;

                // Keep track of all the sinks that need to be released when releasing
                // ourselves as an event provider.
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern as remove_DynValueChanged, matching on the StaticValueChanged delegate.
        /// </summary>
        public void remove_StaticValueChanged(IDAxisTravelLimitsEvents_StaticValueChangedEventHandler eventSink)
        {
            Monitor.Enter(this);

            try
            {
                // Find the helper that handles this sink.
                if (m_aEventSinkHelpers != null)
                {
                    int numHelpers = m_aEventSinkHelpers.Count;

                    for (int index = 0; index < numHelpers; index++)
                    {
                        FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = (FXServer.IDAxisTravelLimitsEvents_SinkHelper)m_aEventSinkHelpers[index];

                        if (helper.m_StaticValueChangedDelegate != null && helper.m_StaticValueChangedDelegate.Equals(eventSink))
                        {
                            // Remove the helper to the collection of active helpers.
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            // if the collection is empty then we should release the connectionpoint.
                            if (numHelpers == 1)
                            {
                                // Release the ConnectionPoint only if we are not publishing events anymore.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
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
        /// Same pattern as add_DynValueChanged, with the StaticValueChanged2 delegate.
        /// </summary>
        public void add_StaticValueChanged2(IDAxisTravelLimitsEvents_StaticValueChanged2EventHandler eventSink)
        {
            Monitor.Enter(this);

            try
            {
                if (m_ConnectionPoint == null)
                    Init();

                // Creation of the helper class that implements the actual sink interface.
                FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = new FXServer.IDAxisTravelLimitsEvents_SinkHelper();
                int cookie = 0;

                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;

                // Set the callback.
                helper.m_StaticValueChanged2Delegate = eventSink;

                // Keep track of all the sinks that need to be released when releasing
                // ourselves as an event provider.
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern as remove_DynValueChanged, matching on the StaticValueChanged2 delegate.
        /// </summary>
        public void remove_StaticValueChanged2(IDAxisTravelLimitsEvents_StaticValueChanged2EventHandler eventSink)
        {
            Monitor.Enter(this);

            try
            {
                // Find the helper that handles this sink.
                if (m_aEventSinkHelpers != null)
                {
                    int numHelpers = m_aEventSinkHelpers.Count;

                    for (int index = 0; index < numHelpers; index++)
                    {
                        FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = (FXServer.IDAxisTravelLimitsEvents_SinkHelper)m_aEventSinkHelpers[index];

                        if (helper.m_StaticValueChanged2Delegate != null && helper.m_StaticValueChanged2Delegate.Equals(eventSink))
                        {
                            // Remove the helper to the collection of active helpers.
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            // if the collection is empty then we should release the connectionpoint.
                            if (numHelpers == 1)
                            {
                                // Release the ConnectionPoint only if we are not publishing events anymore.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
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
        /// Same pattern as add_DynValueChanged, with the ReadOnceDynValue delegate.
        /// </summary>
        public void add_ReadOnceDynValue(IDAxisTravelLimitsEvents_ReadOnceDynValueEventHandler eventSink)
        {
            Monitor.Enter(this);

            try
            {
                if (m_ConnectionPoint == null)
                    Init();

                // Creation of the helper class that implements the actual sink interface.
                FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = new FXServer.IDAxisTravelLimitsEvents_SinkHelper();
                int cookie = 0;

                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;

                // Set the callback.
                helper.m_ReadOnceDynValueDelegate = eventSink;

                // Keep track of all the sinks that need to be released when releasing
                // ourselves as an event provider.
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern as remove_DynValueChanged, matching on the ReadOnceDynValue delegate.
        /// </summary>
        public void remove_ReadOnceDynValue(IDAxisTravelLimitsEvents_ReadOnceDynValueEventHandler eventSink)
        {
            Monitor.Enter(this);

            try
            {
                // Find the helper that handles this sink.
                if (m_aEventSinkHelpers != null)
                {
                    int numHelpers = m_aEventSinkHelpers.Count;

                    for (int index = 0; index < numHelpers; index++)
                    {
                        FXServer.IDAxisTravelLimitsEvents_SinkHelper helper = (FXServer.IDAxisTravelLimitsEvents_SinkHelper)m_aEventSinkHelpers[index];

                        if (helper.m_ReadOnceDynValueDelegate != null && helper.m_ReadOnceDynValueDelegate.Equals(eventSink))
                        {
                            // Remove the helper to the collection of active helpers.
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            // if the collection is empty then we should release the connectionpoint.
                            if (numHelpers == 1)
                            {
                                // Release the ConnectionPoint only if we are not publishing events anymore.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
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
        /// Only stores the container. The cast throws InvalidCastException if the object isn't a
        /// connection point container, and no connection is made until an event is subscribed.
        /// </summary>
        public IDAxisTravelLimitsEvents_EventProvider(object objWhereFrom)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)objWhereFrom;
        }
        event IDAxisTravelLimitsEvents_DynValueChangedEventHandler IDAxisTravelLimitsEvents_Event.DynValueChanged
        {
            add { this.add_DynValueChanged(value); }
            remove { this.remove_DynValueChanged(value); }
        }

        event IDAxisTravelLimitsEvents_StaticValueChangedEventHandler IDAxisTravelLimitsEvents_Event.StaticValueChanged
        {
            add { this.add_StaticValueChanged(value); }
            remove { this.remove_StaticValueChanged(value); }
        }

        event IDAxisTravelLimitsEvents_StaticValueChanged2EventHandler IDAxisTravelLimitsEvents_Event.StaticValueChanged2
        {
            add { this.add_StaticValueChanged2(value); }
            remove { this.remove_StaticValueChanged2(value); }
        }

        event IDAxisTravelLimitsEvents_ReadOnceDynValueEventHandler IDAxisTravelLimitsEvents_Event.ReadOnceDynValue
        {
            add { this.add_ReadOnceDynValue(value); }
            remove { this.remove_ReadOnceDynValue(value); }
        }

        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDAxisTravelLimitsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Runs the cleanup now, then suppresses finalization so it doesn't run a
        /// second time.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
