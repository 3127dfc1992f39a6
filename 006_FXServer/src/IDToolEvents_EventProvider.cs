/*
 * Exposes five .NET events of IDToolEvents_Event as subscriptions on one COM connection point of
 * the object handed to the constructor. Each add method, under lock(this), calls Init if no
 * connection point is held, builds an IDToolEvents_SinkHelper with just its own delegate field
 * set, advises it and appends it to a list shared by every event kind. Each remove method
 * unadvises the first sink whose delegate of its kind equals the handler, and releases the
 * connection point when that sink was the last of any kind. Dispose runs Cleanup, which unadvises
 * whatever is left.
 */
namespace FXServer
{
    using System.Collections;
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    internal sealed partial class IDToolEvents_EventProvider : IDToolEvents_Event, IDisposable
    {
        /// <summary>
        /// Only read by Init; the cast in the constructor throws InvalidCastException if the
        /// argument does not implement IConnectionPointContainer.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// A mixed list of sinks for all five events; it is null until the first add and again
        /// after the last remove or Cleanup, which is why each remove checks it first.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Set together with the list in Init and cleared together with it; the add methods test
        /// this field to decide whether Init must run.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        
        private void Init()
        {
            IConnectionPoint pCP = null;
            // Interface ID handed to FindConnectionPoint so the container returns the connection
            // point of the tool event interface.
            Guid gUID = new Guid(new byte[] { 0xb4, 6, 0x9f, 0x34, 0x7f, 0x3a, 0xea, 0x4c, 0x9d, 0xd3, 0x34, 0x31, 0x66, 0x90, 0x86, 0x99 });
            // The lookup happens on the first subscription rather than in the constructor, so no
            // connection point is held while nothing is subscribed.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref gUID, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }
        
        public void add_ToolDataChanged(IDToolEvents_ToolDataChangedEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                // True on the very first add and on the first add after the list was emptied,
                // because the last removal nulls this field.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
                // Advise must come before the cookie is stored, since the cookie is the only key
                // later passed to Unadvise for this sink.
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                // Each sink carries a single handler, so each subscription is its own COM
                // connection and the same handler added twice fires twice.
                helper.m_ToolDataChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_ToolDataChanged(IDToolEvents_ToolDataChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDToolEvents_SinkHelper helper = (IDToolEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // Delegate equality compares target and method, so a separately created
                        // delegate for the same method and object still matches; only the first
                        // match is taken.
                        if ((helper.m_ToolDataChangedDelegate != null) && helper.m_ToolDataChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count is read before removal, so 1 means the list is now empty;
                            // the connection point is released and the next add runs Init again.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Returning at once keeps the loop from indexing the shortened list
                            // with the stale count.
                            return;
                        }
                    }
                }
            }
        }
        
        public void add_ToolDataWritten(IDToolEvents_ToolDataWrittenEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                // Only this delegate field is assigned; remove_ToolDataWritten later finds the
                // sink by this field alone.
                helper.m_ToolDataWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_ToolDataWritten(IDToolEvents_ToolDataWrittenEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDToolEvents_SinkHelper helper = (IDToolEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // A handler that was never added, or was already removed, matches nothing
                        // and the loop ends with no change.
                        if ((helper.m_ToolDataWrittenDelegate != null) && helper.m_ToolDataWrittenDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count includes sinks of all five events, so the release happens when
                            // the last sink of any kind goes, not when the last ToolDataWritten
                            // sink goes.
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
        
        public void add_DynamicToolDataWritten(IDToolEvents_DynamicToolDataWrittenEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                // Subscribing to several of the five events creates one sink per subscription, all
                // advised on the same connection point.
                helper.m_DynamicToolDataWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_DynamicToolDataWritten(IDToolEvents_DynamicToolDataWrittenEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDToolEvents_SinkHelper helper = (IDToolEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // The match uses only the DynamicToolDataWritten field, so a handler
                        // subscribed to another event is never removed here.
                        if ((helper.m_DynamicToolDataWrittenDelegate != null) && helper.m_DynamicToolDataWrittenDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // After this release m_aEventSinkHelpers is null, so later remove
                            // calls return at once until an add runs Init again.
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
        
        public void add_ToolManagerDataChanged(IDToolEvents_ToolManagerDataChangedEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                helper.m_ToolManagerDataChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_ToolManagerDataChanged(IDToolEvents_ToolManagerDataChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDToolEvents_SinkHelper helper = (IDToolEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // Sinks made for other events have this field null and are skipped by the
                        // null check before Equals is called.
                        if ((helper.m_ToolManagerDataChangedDelegate != null) && helper.m_ToolManagerDataChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                // ReleaseComObject is called only when the connection point is a
                                // runtime callable wrapper; a managed implementation is simply
                                // dropped.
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
        
        public void add_ToolManagerToolWritten(IDToolEvents_ToolManagerToolWrittenEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDToolEvents_SinkHelper helper = new IDToolEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                helper.m_ToolManagerToolWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_ToolManagerToolWritten(IDToolEvents_ToolManagerToolWrittenEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDToolEvents_SinkHelper helper = (IDToolEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // Two sinks holding equal handlers are removed in insertion order, one per
                        // call.
                        if ((helper.m_ToolManagerToolWrittenDelegate != null) && helper.m_ToolManagerToolWrittenDelegate.Equals(handler))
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
        
        /// <summary>
        /// Stores the container only; no COM call is made until the first event subscription.
        /// </summary>
        public IDToolEvents_EventProvider(object RCWofConnectionPointContainter)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) RCWofConnectionPointContainter;
        }
        
        /// <summary>
        /// The explicit interface events route through the public add_ and remove_ methods, so both
        /// paths share the same lock and list.
        /// </summary>
        event IDToolEvents_ToolDataChangedEventHandler IDToolEvents_Event.ToolDataChanged
        {
            add { this.add_ToolDataChanged(value); }
            remove { this.remove_ToolDataChanged(value); }
        }

        event IDToolEvents_ToolDataWrittenEventHandler IDToolEvents_Event.ToolDataWritten
        {
            add { this.add_ToolDataWritten(value); }
            remove { this.remove_ToolDataWritten(value); }
        }

        event IDToolEvents_DynamicToolDataWrittenEventHandler IDToolEvents_Event.DynamicToolDataWritten
        {
            add { this.add_DynamicToolDataWritten(value); }
            remove { this.remove_DynamicToolDataWritten(value); }
        }

        event IDToolEvents_ToolManagerDataChangedEventHandler IDToolEvents_Event.ToolManagerDataChanged
        {
            add { this.add_ToolManagerDataChanged(value); }
            remove { this.remove_ToolManagerDataChanged(value); }
        }

        event IDToolEvents_ToolManagerToolWrittenEventHandler IDToolEvents_Event.ToolManagerToolWritten
        {
            add { this.add_ToolManagerToolWritten(value); }
            remove { this.remove_ToolManagerToolWritten(value); }
        }

        /// <summary>
        /// Every listed sink is unadvised before the connection point is released, because Unadvise
        /// is called on it. If m_ConnectionPoint is already null, nothing was subscribed or all
        /// sinks were removed, and the method returns.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDToolEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Cleanup unadvises every sink and releases the connection point; suppressing afterwards
            // keeps the GC from running it a second time.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
