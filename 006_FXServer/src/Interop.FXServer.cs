/*
 * Connects managed event handlers to a COM object's connection point for task-monitor callbacks.
 * The event provider wraps an object that must implement IConnectionPointContainer. The first
 * handler added looks up one connection point by a fixed interface identifier; each add then
 * creates a fresh sink helper, advises it on that point and records the returned cookie. When the
 * COM object fires a callback, each advised sink forwards it to the one delegate it holds, or
 * ignores it if that delegate field is null. Removing a handler unadvises its sink by cookie, and
 * removing the last one, or calling Dispose, releases the connection point so the next add starts
 * over.
 */
namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// IDNCKTaskMonitorEvents_SinkHelper
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDNCKTaskMonitorEvents_SinkHelper : IDNCKTaskMonitorEvents
    {
        /// <summary>
        /// A sink made by the provider holds exactly one non-null delegate, the one its add method
        /// set, so every other callback reaching this sink is ignored.
        /// </summary>
        public IDNCKTaskMonitorEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDNCKTaskMonitorEvents_TaskMonitorStartCompletedEventHandler m_TaskMonitorStartCompletedDelegate;
        public IDNCKTaskMonitorEvents_TaskMonitorStopCompletedEventHandler m_TaskMonitorStopCompletedDelegate;
        public IDNCKTaskMonitorEvents_TaskMonitorResetMaxTimeCompletedEventHandler m_TaskMonitorResetMaxTimeCompletedDelegate;
        public IDNCKTaskMonitorEvents_DynOpMonitorStartCompletedEventHandler m_DynOpMonitorStartCompletedDelegate;
        public IDNCKTaskMonitorEvents_DynOpMonitorStopCompletedEventHandler m_DynOpMonitorStopCompletedDelegate;
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this sink; the provider passes it back to
        /// Unadvise to detach exactly this sink and no other.
        /// </summary>
        public int m_dwCookie;

        public void ValueChanged(object item, object value)
        {
            // Every advised sink receives every callback, including sinks created for other
            // events, so this null check turns the call into a no-op for them.
            if (m_ValueChangedDelegate != null)
                m_ValueChangedDelegate(item, value);
        }

        public void TaskMonitorStartCompleted(int id, short result)
        {
            // Forwards id and result unchanged; no value of result is checked or interpreted here,
            // the handler decides what it means.
            if (m_TaskMonitorStartCompletedDelegate != null)
                m_TaskMonitorStartCompletedDelegate(id, result);
        }

        public void TaskMonitorStopCompleted(int id, short result)
        {
            if (m_TaskMonitorStopCompletedDelegate != null)
                m_TaskMonitorStopCompletedDelegate(id, result);
        }

        public void TaskMonitorResetMaxTimeCompleted(int id, short result)
        {
            if (m_TaskMonitorResetMaxTimeCompletedDelegate != null)
                m_TaskMonitorResetMaxTimeCompletedDelegate(id, result);
        }

        public void DynOpMonitorStartCompleted(int id, short result)
        {
            if (m_DynOpMonitorStartCompletedDelegate != null)
                m_DynOpMonitorStartCompletedDelegate(id, result);
        }

        public void DynOpMonitorStopCompleted(int id, short result)
        {
            if (m_DynOpMonitorStopCompletedDelegate != null)
                m_DynOpMonitorStopCompletedDelegate(id, result);
        }

        /// <summary>
        /// Internal, so sinks are created inside this assembly; all delegates start null and the
        /// cookie stays 0 until Advise returns a real one.
        /// </summary>
        internal IDNCKTaskMonitorEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValueChangedDelegate = null;
            m_TaskMonitorStartCompletedDelegate = null;
            m_TaskMonitorStopCompletedDelegate = null;
            m_TaskMonitorResetMaxTimeCompletedDelegate = null;
            m_DynOpMonitorStartCompletedDelegate = null;
            m_DynOpMonitorStopCompletedDelegate = null;
        }
    }

    internal sealed partial class IDNCKTaskMonitorEvents_EventProvider : IDNCKTaskMonitorEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and kept for the provider's lifetime, so Init can look up
        /// the connection point again after a full teardown.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Sinks currently advised, in add order; null before the first add and after the last
        /// removal or Cleanup, which is why every remove method checks it first.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected; add methods test this field to decide whether Init must run
        /// first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
            // Identifier of the outgoing interface whose connection point is requested, built from
            // raw bytes and passed by ref as FindConnectionPoint requires.
            Guid tmpGUID = new Guid(new Byte[] { 0x4F, 0x4, 0x17, 0x1A, 0x9E, 0xF6, 0xA7, 0x44, 0xB0, 0xCB, 0x6, 0x26, 0xC6, 0x8C, 0x9B, 0x10 });
            // A failing HRESULT surfaces as an exception here, before m_ConnectionPoint is
            // assigned, so the calling add leaves the provider unconnected and advises nothing.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpGUID, out tmp);
            m_ConnectionPoint = tmp;
            // The list is created together with the connection point, keeping both fields either
            // set or null at the same time.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void add_ValueChanged(IDNCKTaskMonitorEvents_ValueChangedEventHandler handler)
        {
            // Locks on the provider itself so adds, removes and Cleanup never interleave on the
            // shared list and connection point.
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                // One new sink per call, even when the same delegate is added twice; each gets its
                // own cookie, so adding twice means two calls per event.
                IDNCKTaskMonitorEvents_SinkHelper tmpSink = new IDNCKTaskMonitorEvents_SinkHelper();
                int cookie;
                // Advise runs before the delegate and list entry are set; if it throws, the sink
                // is never recorded and nothing needs undoing.
                m_ConnectionPoint.Advise(tmpSink, out cookie);
                tmpSink.m_dwCookie = cookie;
                tmpSink.m_ValueChangedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
        }

        public void remove_ValueChanged(IDNCKTaskMonitorEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                // Nothing has been added, or everything was already removed, so there is nothing
                // to unadvise.
                if (m_aEventSinkHelpers == null)
                    return;
                // count is the size before removal; it bounds the loop and later shows whether the
                // sink being removed was the last one.
                int index, count = m_aEventSinkHelpers.Count;
                for (index = 0; index < count; index++)
                {
                    IDNCKTaskMonitorEvents_SinkHelper tmpSink = (IDNCKTaskMonitorEvents_SinkHelper)m_aEventSinkHelpers[index];
                    // Delegate equality compares target and method, so a new delegate for the same
                    // method on the same object matches; only the first match is removed, undoing
                    // a single add.
                    if (tmpSink.m_ValueChangedDelegate != null && tmpSink.m_ValueChangedDelegate.Equals(handler))
                    {
                        // Removed from the list before Unadvise; the loop breaks right after, so
                        // the shifted indices are never read.
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                        // Example: with two sinks count is 2, so removing one keeps the
                        // connection; with one sink count is 1, removing it empties the list, so
                        // the point is released and both fields go null, letting the next add call
                        // Init again.
                        if (count == 1)
                        {
                            // ReleaseComObject throws for objects that are not runtime-callable
                            // wrappers, so IsComObject limits the release to a real COM object.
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

        /// <summary>
        /// Same pattern as add_ValueChanged, but the handler goes into the start-completed field so
        /// only TaskMonitorStartCompleted reaches it.
        /// </summary>
        public void add_TaskMonitorStartCompleted(IDNCKTaskMonitorEvents_TaskMonitorStartCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDNCKTaskMonitorEvents_SinkHelper tmpSink = new IDNCKTaskMonitorEvents_SinkHelper();
                int cookie;
                m_ConnectionPoint.Advise(tmpSink, out cookie);
                tmpSink.m_dwCookie = cookie;
                tmpSink.m_TaskMonitorStartCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
        }

        /// <summary>
        /// Only sinks whose start-completed delegate equals the handler match; sinks made for other
        /// events have that field null and are skipped.
        /// </summary>
        public void remove_TaskMonitorStartCompleted(IDNCKTaskMonitorEvents_TaskMonitorStartCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int index, count = m_aEventSinkHelpers.Count;
                for (index = 0; index < count; index++)
                {
                    IDNCKTaskMonitorEvents_SinkHelper tmpSink = (IDNCKTaskMonitorEvents_SinkHelper)m_aEventSinkHelpers[index];
                    if (tmpSink.m_TaskMonitorStartCompletedDelegate != null && tmpSink.m_TaskMonitorStartCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                        // Same last-sink test as in remove_ValueChanged: count was taken before
                        // RemoveAt, so 1 means the list is now empty.
                        if (count == 1)
                        {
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

        /// <summary>
        /// Same pattern as the other adds, filling the stop-completed field of a new sink.
        /// </summary>
        public void add_TaskMonitorStopCompleted(IDNCKTaskMonitorEvents_TaskMonitorStopCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDNCKTaskMonitorEvents_SinkHelper tmpSink = new IDNCKTaskMonitorEvents_SinkHelper();
                int cookie;
                m_ConnectionPoint.Advise(tmpSink, out cookie);
                tmpSink.m_dwCookie = cookie;
                tmpSink.m_TaskMonitorStopCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
        }

        /// <summary>
        /// Removes at most one sink per call; a handler added twice needs two removals to stop both
        /// calls.
        /// </summary>
        public void remove_TaskMonitorStopCompleted(IDNCKTaskMonitorEvents_TaskMonitorStopCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int index, count = m_aEventSinkHelpers.Count;
                for (index = 0; index < count; index++)
                {
                    IDNCKTaskMonitorEvents_SinkHelper tmpSink = (IDNCKTaskMonitorEvents_SinkHelper)m_aEventSinkHelpers[index];
                    if (tmpSink.m_TaskMonitorStopCompletedDelegate != null && tmpSink.m_TaskMonitorStopCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                        if (count == 1)
                        {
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

        /// <summary>
        /// Same pattern as the other adds, filling the reset-max-time field of a new sink.
        /// </summary>
        public void add_TaskMonitorResetMaxTimeCompleted(IDNCKTaskMonitorEvents_TaskMonitorResetMaxTimeCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDNCKTaskMonitorEvents_SinkHelper tmpSink = new IDNCKTaskMonitorEvents_SinkHelper();
                int cookie;
                m_ConnectionPoint.Advise(tmpSink, out cookie);
                tmpSink.m_dwCookie = cookie;
                tmpSink.m_TaskMonitorResetMaxTimeCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
        }

        /// <summary>
        /// Matches only on the reset-max-time field; a handler registered for a different event is
        /// not found here even if it is the same delegate.
        /// </summary>
        public void remove_TaskMonitorResetMaxTimeCompleted(IDNCKTaskMonitorEvents_TaskMonitorResetMaxTimeCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int index, count = m_aEventSinkHelpers.Count;
                for (index = 0; index < count; index++)
                {
                    IDNCKTaskMonitorEvents_SinkHelper tmpSink = (IDNCKTaskMonitorEvents_SinkHelper)m_aEventSinkHelpers[index];
                    if (tmpSink.m_TaskMonitorResetMaxTimeCompletedDelegate != null && tmpSink.m_TaskMonitorResetMaxTimeCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                        if (count == 1)
                        {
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

        /// <summary>
        /// Same pattern as the other adds, filling the dynamic-operation start field of a new sink.
        /// </summary>
        public void add_DynOpMonitorStartCompleted(IDNCKTaskMonitorEvents_DynOpMonitorStartCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDNCKTaskMonitorEvents_SinkHelper tmpSink = new IDNCKTaskMonitorEvents_SinkHelper();
                int cookie;
                m_ConnectionPoint.Advise(tmpSink, out cookie);
                tmpSink.m_dwCookie = cookie;
                tmpSink.m_DynOpMonitorStartCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
        }

        /// <summary>
        /// Shares the list and connection point with all other events, so removing the last sink of
        /// any kind releases the point for all of them.
        /// </summary>
        public void remove_DynOpMonitorStartCompleted(IDNCKTaskMonitorEvents_DynOpMonitorStartCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int index, count = m_aEventSinkHelpers.Count;
                for (index = 0; index < count; index++)
                {
                    IDNCKTaskMonitorEvents_SinkHelper tmpSink = (IDNCKTaskMonitorEvents_SinkHelper)m_aEventSinkHelpers[index];
                    if (tmpSink.m_DynOpMonitorStartCompletedDelegate != null && tmpSink.m_DynOpMonitorStartCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                        if (count == 1)
                        {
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

        /// <summary>
        /// Same pattern as the other adds, filling the dynamic-operation stop field of a new sink.
        /// </summary>
        public void add_DynOpMonitorStopCompleted(IDNCKTaskMonitorEvents_DynOpMonitorStopCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDNCKTaskMonitorEvents_SinkHelper tmpSink = new IDNCKTaskMonitorEvents_SinkHelper();
                int cookie;
                m_ConnectionPoint.Advise(tmpSink, out cookie);
                tmpSink.m_dwCookie = cookie;
                tmpSink.m_DynOpMonitorStopCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
        }

        /// <summary>
        /// Same matching and teardown as the other remove methods, keyed on the dynamic-operation
        /// stop field.
        /// </summary>
        public void remove_DynOpMonitorStopCompleted(IDNCKTaskMonitorEvents_DynOpMonitorStopCompletedEventHandler handler)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int index, count = m_aEventSinkHelpers.Count;
                for (index = 0; index < count; index++)
                {
                    IDNCKTaskMonitorEvents_SinkHelper tmpSink = (IDNCKTaskMonitorEvents_SinkHelper)m_aEventSinkHelpers[index];
                    if (tmpSink.m_DynOpMonitorStopCompletedDelegate != null && tmpSink.m_DynOpMonitorStopCompletedDelegate.Equals(handler))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                        if (count == 1)
                        {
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

        /// <summary>
        /// The cast throws InvalidCastException if the object lacks IConnectionPointContainer; no
        /// connection is made until the first handler is added.
        /// </summary>
        public IDNCKTaskMonitorEvents_EventProvider(Object objectWithConnectionPoint)
        {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objectWithConnectionPoint;
        }

        /// <summary>
        /// Explicit interface events route += and -= on IDNCKTaskMonitorEvents_Event to the add and
        /// remove methods above, so callers subscribe through that interface.
        /// </summary>
        event IDNCKTaskMonitorEvents_ValueChangedEventHandler IDNCKTaskMonitorEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDNCKTaskMonitorEvents_TaskMonitorStartCompletedEventHandler IDNCKTaskMonitorEvents_Event.TaskMonitorStartCompleted
        {
            add { this.add_TaskMonitorStartCompleted(value); }
            remove { this.remove_TaskMonitorStartCompleted(value); }
        }

        event IDNCKTaskMonitorEvents_TaskMonitorStopCompletedEventHandler IDNCKTaskMonitorEvents_Event.TaskMonitorStopCompleted
        {
            add { this.add_TaskMonitorStopCompleted(value); }
            remove { this.remove_TaskMonitorStopCompleted(value); }
        }

        event IDNCKTaskMonitorEvents_TaskMonitorResetMaxTimeCompletedEventHandler IDNCKTaskMonitorEvents_Event.TaskMonitorResetMaxTimeCompleted
        {
            add { this.add_TaskMonitorResetMaxTimeCompleted(value); }
            remove { this.remove_TaskMonitorResetMaxTimeCompleted(value); }
        }

        event IDNCKTaskMonitorEvents_DynOpMonitorStartCompletedEventHandler IDNCKTaskMonitorEvents_Event.DynOpMonitorStartCompleted
        {
            add { this.add_DynOpMonitorStartCompleted(value); }
            remove { this.remove_DynOpMonitorStartCompleted(value); }
        }

        event IDNCKTaskMonitorEvents_DynOpMonitorStopCompletedEventHandler IDNCKTaskMonitorEvents_Event.DynOpMonitorStopCompleted
        {
            add { this.add_DynOpMonitorStopCompleted(value); }
            remove { this.remove_DynOpMonitorStopCompleted(value); }
        }

        /// <summary>
        /// Detaches every remaining sink in one pass, unlike the remove methods, which detach one
        /// at a time; the early return on a null connection point makes a second call do nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Sinks stay in the list while being unadvised; the whole list is dropped
                // afterwards rather than emptied entry by entry.
                foreach (IDNCKTaskMonitorEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// After this call m_ConnectionPoint is null again, so a later add reconnects through Init
        /// instead of failing.
        /// </summary>
        public void Dispose()
        {
            // Unadvises every sink and releases the connection point.
            this.Cleanup();
            // Cleanup has already run by hand, so suppressing finalization here keeps the GC from running
            // the cleanup a second time.
            GC.SuppressFinalize(this);
        }
    }
}
