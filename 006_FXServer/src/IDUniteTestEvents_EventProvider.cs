/*
 * Bridges the line and FileTransferStatus events of IDUniteTestEvents_Event to a COM connection
 * point found on the constructor's argument. Each add, under lock(this), runs Init when no
 * connection point is held, advises a new IDUniteTestEvents_SinkHelper carrying only that handler
 * and lists it. Each remove unadvises the first listed sink whose delegate of its kind equals the
 * handler. When the list empties, the connection point is released and both fields return to null,
 * and Dispose does the same for any sinks still listed.
 */
namespace FXServer
{
    using System.Collections;
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    internal sealed partial class IDUniteTestEvents_EventProvider : IDUniteTestEvents_Event, IDisposable
    {
        /// <summary>
        /// Kept for the provider's lifetime so Init can look up the connection point again after it
        /// has been released.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list for both events; its total count, not a per-event count, decides when the
        /// connection point is released.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        
        private void Init()
        {
            IConnectionPoint pCP = null;
            // Interface ID given to FindConnectionPoint to pick the connection point of the event
            // interface.
            Guid gUID = new Guid(new byte[] { 0x66, 0x49, 0x1d, 0xeb, 0xbd, 0x33, 12, 0x4d, 0x80, 2, 0xd5, 210, 0xa5, 0x81, 0xb1, 90 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref gUID, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }
        
        public void add_line(IDUniteTestEvents_lineEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                // Null both before the first add and after the last remove, so Init can run more
                // than once over the provider's life.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDUniteTestEvents_SinkHelper helper = new IDUniteTestEvents_SinkHelper();
                // The returned cookie is the only handle Unadvise accepts for this sink, so it is
                // saved on the sink itself.
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                helper.m_lineDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_line(IDUniteTestEvents_lineEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is read before RemoveAt. With one line sink and one FileTransferStatus
                    // sink listed, count is 2, so removing the line handler keeps the connection
                    // point; removing the other afterwards sees 1 and releases it.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDUniteTestEvents_SinkHelper helper = (IDUniteTestEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // The first sink whose line delegate equals the handler is removed; any
                        // other sinks with an equal handler stay advised.
                        if ((helper.m_lineDelegate != null) && helper.m_lineDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                // ReleaseComObject applies only to a runtime callable wrapper, so
                                // the check skips it for a managed connection point.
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
        
        public void add_FileTransferStatus(IDUniteTestEvents_FileTransferStatusEventHandler handler)
        {
            lock (this)
            {
                int dwCookie;
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDUniteTestEvents_SinkHelper helper = new IDUniteTestEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                // Only this field is set; remove_FileTransferStatus finds the sink again by this
                // field.
                helper.m_FileTransferStatusDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_FileTransferStatus(IDUniteTestEvents_FileTransferStatusEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDUniteTestEvents_SinkHelper helper = (IDUniteTestEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_FileTransferStatusDelegate != null) && helper.m_FileTransferStatusDelegate.Equals(handler))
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
        
        public IDUniteTestEvents_EventProvider(object RCWofConnectionPointContainter)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) RCWofConnectionPointContainter;
        }
        
        event IDUniteTestEvents_lineEventHandler IDUniteTestEvents_Event.line
        {
            add { this.add_line(value); }
            remove { this.remove_line(value); }
        }

        event IDUniteTestEvents_FileTransferStatusEventHandler IDUniteTestEvents_Event.FileTransferStatus
        {
            add { this.add_FileTransferStatus(value); }
            remove { this.remove_FileTransferStatus(value); }
        }

        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // All remaining sinks are unadvised before the connection point is released,
                // because Unadvise is called on it.
                foreach (IDUniteTestEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
