/*
 * Bridges a single ValueChanged event of a COM source to .NET handlers. Construction only keeps
 * the container. The connection point is looked up on the first subscription. Each handler gets
 * its own advised sink and cookie, tracked in a list. When the last sink is removed, or Cleanup
 * runs, the connection point is released and both fields return to null, so the next subscription
 * starts over. A lock on this instance serializes these steps.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using System.Threading;

namespace FXServer
{
    internal sealed partial class IDReadOffsetOnBlockEvents_EventProvider : FXServer.IDReadOffsetOnBlockEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null until the first subscription and after the last removal.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        private void Init()
        {
            IConnectionPoint pCP = null;
            // The id of the event interface requested from the container.
            Guid g = new Guid(new byte[] { 0xd8, 0x79, 0x54, 0x48, 0xc9, 0x2c, 0x56, 0x41, 0xbd, 0x82, 0x41, 0x18,
                                            0x94, 0xb8,0x88, 10});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }
        public void add_ValueChanged(IDReadOffsetOnBlockEvents_ValueChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDReadOffsetOnBlockEvents_SinkHelper sink = new IDReadOffsetOnBlockEvents_SinkHelper();
                int pdwCookie = 0;
                // Registers the sink before the handler is attached. The sink's null check covers
                // any event in between.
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
        /// Scans from the start and unadvises the first sink with an equal delegate, then stops. No
        /// match leaves everything unchanged.
        /// </summary>
        public void remove_ValueChanged(IDReadOffsetOnBlockEvents_ValueChangedEventHandler handler)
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
                            IDReadOffsetOnBlockEvents_SinkHelper helper = (IDReadOffsetOnBlockEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(handler)))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with two sinks, removing one sees count 2 and keeps the
                                // connection point. Removing the other sees count 1 and releases
                                // it.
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
        /// Makes no COM call. The cast throws InvalidCastException for an object without
        /// IConnectionPointContainer.
        /// </summary>
        public IDReadOffsetOnBlockEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        event IDReadOffsetOnBlockEvents_ValueChangedEventHandler IDReadOffsetOnBlockEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// A null connection point means there is nothing to undo, so it returns straight away.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadOffsetOnBlockEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
