/*
 * Turns the two .NET events of IDReadLoopCountEvents_Event into COM connection point subscriptions
 * on the object passed to the constructor. Each add call finds the connection point through Init
 * when none is held, creates a fresh IDReadLoopCountEvents_SinkHelper carrying only that one
 * handler, advises it and keeps it in a list shared by both events. Each remove call unadvises the
 * first sink whose delegate of that kind equals the handler, and releases the connection point
 * once the list empties. Cleanup, run by Dispose, unadvises whatever sinks remain, and every step
 * holds lock(this).
 */
namespace FXServer
{
    using System.Collections;
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    internal sealed partial class IDReadLoopCountEvents_EventProvider : IDReadLoopCountEvents_Event, IDisposable
    {
        /// <summary>
        /// Cast from the constructor argument and used only by Init to look up the connection
        /// point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null until the first add and again after the last remove or Cleanup; it holds sinks of
        /// both event kinds together, so its count covers ValueChanged and ValueChanged2
        /// subscriptions alike.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        
        private void Init()
        {
            IConnectionPoint pCP = null;
            // Passed to FindConnectionPoint as the interface ID whose connection point is wanted;
            // the byte order follows the Guid(byte[]) constructor.
            Guid gUID = new Guid(new byte[] { 0x55, 0xfd, 0xfc, 0xe3, 0x66, 0x4b, 110, 0x45, 0xa6, 0xbd, 0xc9, 0xf9, 0x37, 0x95, 0xf5, 0x6c });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref gUID, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }
        
        public void add_ValueChanged(IDReadLoopCountEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                // The first subscription, or the first after the list was emptied and released,
                // reopens the connection point and builds a new sink list.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDReadLoopCountEvents_SinkHelper helper = new IDReadLoopCountEvents_SinkHelper();
                // Each handler gets its own sink and its own Advise cookie, so adding the same
                // handler twice yields two independent connections and two calls per event.
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                helper.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_ValueChanged(IDReadLoopCountEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is taken before RemoveAt and covers sinks of both events, so a value
                    // of 1 means the list is now empty, whichever event the last sink served.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDReadLoopCountEvents_SinkHelper helper = (IDReadLoopCountEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // Only the first matching sink is removed, so a handler added twice must
                        // be removed twice; a handler never added leaves the loop without any
                        // change.
                        if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Returning right after RemoveAt keeps the loop from indexing the
                            // shortened list with the stale count.
                            return;
                        }
                    }
                }
            }
        }
        
        public void add_ValueChanged2(IDReadLoopCountEvents_ValueChanged2EventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDReadLoopCountEvents_SinkHelper helper = new IDReadLoopCountEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                // Only the ValueChanged2 delegate is set on this sink; remove_ValueChanged2 later
                // finds it by this field alone.
                helper.m_ValueChanged2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_ValueChanged2(IDReadLoopCountEvents_ValueChanged2EventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDReadLoopCountEvents_SinkHelper helper = (IDReadLoopCountEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_ValueChanged2Delegate != null) && helper.m_ValueChanged2Delegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            }
        }
        
        public IDReadLoopCountEvents_EventProvider(object RCWofConnectionPointContainter)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) RCWofConnectionPointContainter;
        }
        
        event IDReadLoopCountEvents_ValueChangedEventHandler IDReadLoopCountEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDReadLoopCountEvents_ValueChanged2EventHandler IDReadLoopCountEvents_Event.ValueChanged2
        {
            add { this.add_ValueChanged2(value); }
            remove { this.remove_ValueChanged2(value); }
        }

        /// <summary>
        /// Unadvises every sink still listed, then releases and nulls the connection point. If
        /// nothing was added or everything was already removed, m_ConnectionPoint is null and the
        /// method returns at once, so calling it again does nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadLoopCountEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup unadvises every sink and releases the connection point; suppression prevents a
        /// finalizer run.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
