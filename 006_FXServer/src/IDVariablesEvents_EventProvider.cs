/*
 * Routes six events of a COM object to .NET delegates through one connection point. The
 * constructor keeps the container. The first add_ call runs Init to look up the connection point
 * and create the sink list. Each add_ call advises a new sink that carries one handler for one
 * event and keeps its cookie. Each remove_ call unadvises the first sink whose delegate for that
 * event equals the handler. When the list had only that sink, the connection point is released and
 * the provider returns to its unconnected state. All six event kinds share the connection point
 * and the list, and every add, remove and Cleanup holds the monitor on this instance.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using System.Threading;

namespace FXServer
{
    internal sealed partial class IDVariablesEvents_EventProvider : FXServer.IDVariablesEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor; Init reads it.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// All advised sinks of every event kind, in order of adding. Null before the first add and
        /// after the last remove or Cleanup.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Serves as the connected flag: each add_ runs Init when it is null, and every release
        /// sets it back to null.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point and creates a fresh sink list. Each add_ calls it only
        /// while m_ConnectionPoint is null, so existing sinks are never dropped from the list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint pCP = null;
            // These 16 bytes form the id of the outgoing event interface.
            Guid g = new Guid(new byte[] { 0xa8, 0x69, 0xfb, 0x86, 0x92,70, 240, 0x48, 0xb0,
                                            0x30, 0xe7, 0x16, 0xeb, 0x9f, 0x16, 0x22 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a ValueChanged handler through its own sink. The same handler added twice
        /// gets two sinks and is called twice per event.
        /// </summary>
        public void add_ValueChanged(IDVariablesEvents_ValueChangedEventHandler handler)
        {
            // Same monitor as lock(this) in Cleanup, so add, remove and Cleanup run one at a time
            // on an instance. The finally block releases it on every path, including a throwing
            // Advise.
            Monitor.Enter(this);
            try
            {
                // The connection point is found on the first subscription, or found again after
                // the last sink was removed.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDVariablesEvents_SinkHelper sink = new IDVariablesEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise returns the cookie needed later by Unadvise. The handler is attached only
                // afterwards, and the sink ignores events while its delegate is null. If Advise
                // throws, the sink is not added to the list.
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
        /// Removes at most one sink: the first whose ValueChanged delegate equals the handler. A
        /// handler never added, or null, matches nothing and changes nothing.
        /// </summary>
        public void remove_ValueChanged(IDVariablesEvents_ValueChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // A null list means nothing is subscribed.
                if (this.m_aEventSinkHelpers != null)
                {
                    // Size before removal; it bounds the scan and later decides whether the
                    // connection point is kept.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            IDVariablesEvents_SinkHelper helper = (IDVariablesEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Sinks made for the other five events hold a null ValueChanged
                            // delegate and are skipped.
                            if (((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(handler)))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: sinks [A ValueChanged h, B VariableWritten g, C
                                // ValueChanged h]. remove_ValueChanged(h) sees count 3, removes A
                                // and stops, so C stays subscribed until another call. The
                                // connection point stays for B and C.
                                if (count > 1)
                                {
                                    break;
                                }
                                // ReleaseComObject throws for objects that are not COM wrappers,
                                // hence the check. Clearing both fields makes the next add_ run
                                // Init again.
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            // Moves on; once index reaches count, the loop ends with no change.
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
        /// Same steps as add_ValueChanged, storing the handler in the sink's VariableWritten slot.
        /// </summary>
        public void add_VariableWritten(IDVariablesEvents_VariableWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDVariablesEvents_SinkHelper sink = new IDVariablesEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_VariableWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches on the VariableWritten delegate only. The connection point is released only if
        /// this was the last sink of any kind.
        /// </summary>
        public void remove_VariableWritten(IDVariablesEvents_VariableWrittenEventHandler handler)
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
                            IDVariablesEvents_SinkHelper helper = (IDVariablesEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_VariableWrittenDelegate != null) && helper.m_VariableWrittenDelegate.Equals(handler)))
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
        /// Subscribes a ReadOnceValueChanged handler with its own sink and cookie.
        /// </summary>
        public void add_ReadOnceValueChanged(IDVariablesEvents_ReadOnceValueChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDVariablesEvents_SinkHelper sink = new IDVariablesEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_ReadOnceValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first sink whose ReadOnceValueChanged delegate equals the handler, then
        /// stops scanning.
        /// </summary>
        public void remove_ReadOnceValueChanged(IDVariablesEvents_ReadOnceValueChangedEventHandler handler)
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
                            IDVariablesEvents_SinkHelper helper = (IDVariablesEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_ReadOnceValueChangedDelegate != null) && helper.m_ReadOnceValueChangedDelegate.Equals(handler)))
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
        /// Subscribes a VariableWritten2 handler with its own sink, following add_ValueChanged.
        /// </summary>
        public void add_VariableWritten2(IDVariablesEvents_VariableWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDVariablesEvents_SinkHelper sink = new IDVariablesEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_VariableWritten2Delegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first sink whose VariableWritten2 delegate equals the handler.
        /// </summary>
        public void remove_VariableWritten2(IDVariablesEvents_VariableWritten2EventHandler handler)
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
                            IDVariablesEvents_SinkHelper helper = (IDVariablesEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_VariableWritten2Delegate != null) && helper.m_VariableWritten2Delegate.Equals(handler)))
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
        /// Subscribes a ValueChanged2 handler. Its sink is separate from any ValueChanged sink,
        /// even for the same handler.
        /// </summary>
        public void add_ValueChanged2(IDVariablesEvents_ValueChanged2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDVariablesEvents_SinkHelper sink = new IDVariablesEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_ValueChanged2Delegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches on the ValueChanged2 delegate only, so a ValueChanged sink with the same handler
        /// is not touched.
        /// </summary>
        public void remove_ValueChanged2(IDVariablesEvents_ValueChanged2EventHandler handler)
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
                            IDVariablesEvents_SinkHelper helper = (IDVariablesEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_ValueChanged2Delegate != null) && helper.m_ValueChanged2Delegate.Equals(handler)))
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
        /// Subscribes a ReadOnceValueChanged2 handler with its own sink, following
        /// add_ValueChanged.
        /// </summary>
        public void add_ReadOnceValueChanged2(IDVariablesEvents_ReadOnceValueChanged2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDVariablesEvents_SinkHelper sink = new IDVariablesEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(sink, out pdwCookie);
                sink.m_dwCookie = pdwCookie;
                sink.m_ReadOnceValueChanged2Delegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first sink whose ReadOnceValueChanged2 delegate equals the handler,
        /// releasing the connection point if no sinks remain.
        /// </summary>
        public void remove_ReadOnceValueChanged2(IDVariablesEvents_ReadOnceValueChanged2EventHandler handler)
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
                            IDVariablesEvents_SinkHelper helper = (IDVariablesEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((helper.m_ReadOnceValueChanged2Delegate != null) && helper.m_ReadOnceValueChanged2Delegate.Equals(handler)))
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
        public IDVariablesEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        /// <summary>
        /// Explicit interface events: += and -= on an IDVariablesEvents_Event reference go to the
        /// matching add_ and remove_ methods.
        /// </summary>
        event IDVariablesEvents_ValueChangedEventHandler IDVariablesEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDVariablesEvents_VariableWrittenEventHandler IDVariablesEvents_Event.VariableWritten
        {
            add { this.add_VariableWritten(value); }
            remove { this.remove_VariableWritten(value); }
        }

        event IDVariablesEvents_ReadOnceValueChangedEventHandler IDVariablesEvents_Event.ReadOnceValueChanged
        {
            add { this.add_ReadOnceValueChanged(value); }
            remove { this.remove_ReadOnceValueChanged(value); }
        }

        event IDVariablesEvents_VariableWritten2EventHandler IDVariablesEvents_Event.VariableWritten2
        {
            add { this.add_VariableWritten2(value); }
            remove { this.remove_VariableWritten2(value); }
        }

        event IDVariablesEvents_ValueChanged2EventHandler IDVariablesEvents_Event.ValueChanged2
        {
            add { this.add_ValueChanged2(value); }
            remove { this.remove_ValueChanged2(value); }
        }

        event IDVariablesEvents_ReadOnceValueChanged2EventHandler IDVariablesEvents_Event.ReadOnceValueChanged2
        {
            add { this.add_ReadOnceValueChanged2(value); }
            remove { this.remove_ReadOnceValueChanged2(value); }
        }

        /// <summary>
        /// Unsubscribes everything at once under the same lock as add and remove. It returns
        /// immediately when unconnected, so repeated calls do nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Each sink is unadvised by its own cookie before the connection point itself is
                // released.
                foreach (IDVariablesEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Calls Cleanup directly; SuppressFinalize then keeps the runtime from running it a
            // second time.
            Cleanup();
            GC.SuppressFinalize(this);
        }

    }
}
