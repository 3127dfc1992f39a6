namespace CydeRio
{ 
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    /// <summary>
    /// This sink receives the server's Updated callbacks through COM. It is hidden in the type
    /// library and exposes no class interface of its own.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDMainCncDataEvents_SinkHelper : IDMainCncDataEvents
    {
        public IDMainCncDataEvents_UpdatedEventHandler m_UpdatedDelegate;
        public int m_dwCookie;
        public void Updated()
        {
            // A sink with no delegate set ignores the event. This covers the gap between Advise
            // and the assignment of the delegate.
            if (m_UpdatedDelegate != null)
            {
                m_UpdatedDelegate();
                return;
            }
        }

        /// <summary>
        /// A cookie of 0 here means the sink is not yet advised. The provider overwrites it with
        /// the value from Advise.
        /// </summary>
        internal IDMainCncDataEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_UpdatedDelegate = null;
        }
    }
    internal sealed partial class IDMainCncDataEvents_EventProvider : IDMainCncDataEvents_Event, IDisposable
    {
        /// <summary>
        /// The container is held weakly, so the provider does not extend its life. Init fails once
        /// the container is gone.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        private void Init()
        {
            IConnectionPoint val1 = null;
            Guid id1;
            // This is the interface ID of the event interface used to look up the connection
            // point. It must match the server's source interface.
            id1 = new Guid(new Byte[] {4, 48, 158, 119, 23, 162, 174, 65, 184, 221, 241, 192, 84, 120, 165, 104});
            ((IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref id1, out val1);
            m_ConnectionPoint = val1;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Each subscription is a separate COM advise with its own sink and cookie. Duplicate
        /// handlers each get called.
        /// </summary>
        public void add_Updated(IDMainCncDataEvents_UpdatedEventHandler handler)
        {
            lock (this)
            {
                int num1;
                IDMainCncDataEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDMainCncDataEvents_SinkHelper();
                num1 = 0;
                // Advise comes before the delegate is stored. Events that arrive in between reach
                // a sink with no delegate and are ignored.
                m_ConnectionPoint.Advise(SinkHelper, out num1);
                SinkHelper.m_dwCookie = num1;
                SinkHelper.m_UpdatedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Unadvises and drops only the first sink that matches. Removing a handler that was not
        /// added is a no-op.
        /// </summary>
        public void remove_Updated(IDMainCncDataEvents_UpdatedEventHandler handler)
        {
            lock (this)
            {
                int num1;
                int num2;
                IDMainCncDataEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    num1 = m_aEventSinkHelpers.Count;
                    num2 = 0;
                    if (num2 < num1)
                    {
                        do
                        {
                            SinkHelper = (IDMainCncDataEvents_SinkHelper) m_aEventSinkHelpers[num2];
                            if ((SinkHelper.m_UpdatedDelegate != null) && (SinkHelper.m_UpdatedDelegate.Equals(handler) == true))
                            {
                                m_aEventSinkHelpers.RemoveAt(num2);
                                m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
                                // The count was taken before removal, so 1 means the list just
                                // emptied. The connection point is then released so the next add
                                // runs Init again.
                                if (num1 <= 1)
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            num2 = (num2 + 1);
                        }
                        while (num2 < num1);
                    }
                }
            }
        }
        public IDMainCncDataEvents_EventProvider (object container)
        {
            m_wkConnectionPointContainer = new WeakReference(((IConnectionPointContainer) container), false);
        }

        event IDMainCncDataEvents_UpdatedEventHandler IDMainCncDataEvents_Event.Updated
        {
            add { this.add_Updated(value); }
            remove { this.remove_Updated(value); }
        }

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
