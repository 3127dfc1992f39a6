/*
 * Turns COM callbacks on one event interface into the .NET Updated event.
 * IDMainCncDataEvents_SinkHelper is the object handed to the connection point, and its Updated
 * method runs the delegate stored in it. The event provider finds the connection point lazily on
 * the first subscription, advises one new sink per handler and keeps the sinks in a list with
 * their cookies. It unadvises and releases everything when the last handler is removed or on
 * Dispose.
 */
namespace CydeRio
{ 
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    /// <summary>
    /// Sink passed to IConnectionPoint.Advise; with no class interface exposed, the source
    /// interface it implements is what the COM side calls.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDMainCncDataEvents_SinkHelper : IDMainCncDataEvents
    {
        /// <summary>
        /// Set by add_Updated after Advise; while it is null, Updated calls are ignored.
        /// </summary>
        public IDMainCncDataEvents_UpdatedEventHandler m_UpdatedDelegate;
        /// <summary>
        /// Cookie returned by Advise, needed to unadvise this sink.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Called through the connection point; invokes the handler with no arguments.
        /// </summary>
        public void Updated()
        {
            if (m_UpdatedDelegate != null)
            {
                m_UpdatedDelegate();
                return;
            }
        }

        internal IDMainCncDataEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_UpdatedDelegate = null;
        }
    }
    internal sealed partial class IDMainCncDataEvents_EventProvider : IDMainCncDataEvents_Event, IDisposable
    {
        private WeakReference m_wkConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Runs under the lock on the first add: fetches the connection point for the event
        /// interface's GUID from the weakly held container and starts an empty sink list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid riidEvent;
            riidEvent = new Guid(new Byte[] {4, 48, 158, 119, 23, 162, 174, 65, 184, 221, 241, 192, 84, 120, 165, 104});
            ((IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riidEvent, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Advises a new sink on every call, so the same handler added twice runs twice per
        /// Updated.
        /// </summary>
        public void add_Updated(IDMainCncDataEvents_UpdatedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDMainCncDataEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDMainCncDataEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_UpdatedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Unadvises the first sink whose delegate equals handler, then stops. Because count is
        /// read before removal, a value of 1 means no sinks remain, so the connection point is
        /// released and both fields are reset, and the next add runs Init again.
        /// </summary>
        public void remove_Updated(IDMainCncDataEvents_UpdatedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDMainCncDataEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDMainCncDataEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_UpdatedDelegate != null) && (SinkHelper.m_UpdatedDelegate.Equals(handler) == true))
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
        /// Holds the container weakly; the cast fails here if it is not an
        /// IConnectionPointContainer.
        /// </summary>
        public IDMainCncDataEvents_EventProvider (object container)
        {
            m_wkConnectionPointContainer = new WeakReference(((IConnectionPointContainer) container), false);
        }

        event IDMainCncDataEvents_UpdatedEventHandler IDMainCncDataEvents_Event.Updated
        {
            add { this.add_Updated(value); }
            remove { this.remove_Updated(value); }
        }

        /// <summary>
        /// Returns at once when nothing is advised; otherwise unadvises each sink's cookie and
        /// releases the connection point.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDMainCncDataEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
