/*
 * Delivers a COM ValueChanged callback that carries two short values, count and residue, to .NET
 * handlers. The sink helper implements the COM event interface and calls its delegate if one is
 * set. The provider finds the connection point on the first subscription and advises one sink per
 * handler. It keeps the sinks and their cookies in a list until the last one is removed or the
 * provider is disposed.
 */
namespace CydeRio
{ 
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    /// <summary>
    /// Passed to Advise; the connection point calls ValueChanged on it for each event.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadLoopCountEvents_SinkHelper : IDReadLoopCountEvents
    {
        /// <summary>
        /// Set by add_ValueChanged after Advise; a null delegate makes ValueChanged a no-op.
        /// </summary>
        public IDReadLoopCountEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;
        /// <summary>
        /// Both short arguments are forwarded unchanged to the handler.
        /// </summary>
        public void ValueChanged(short count, short residue)
        {
            if (m_ValueChangedDelegate != null)
            {
                m_ValueChangedDelegate(count, residue);
                return;
            }
        }

        internal IDReadLoopCountEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValueChangedDelegate = null;
        }
    }
    internal sealed partial class IDReadLoopCountEvents_EventProvider : IDReadLoopCountEvents_Event, IDisposable
    {
        /// <summary>
        /// Weakly held container; Init needs it alive at the first subscription.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Fetches the connection point for this event interface from the container and starts an
        /// empty sink list; called only when none is held.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid riidEvent;
            riidEvent = new Guid(new Byte[] {70, 152, 55, 164, 198, 130, 0, 66, 183, 237, 4, 57, 220, 79, 88, 135});
            ((IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riidEvent, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Adding the same handler twice advises two sinks, so it then runs twice per event and
        /// needs two removes.
        /// </summary>
        public void add_ValueChanged(IDReadLoopCountEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDReadLoopCountEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDReadLoopCountEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_ValueChangedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Looks for the first sink whose delegate equals handler and unadvises it; an unknown
        /// handler, or no list at all, changes nothing.
        /// </summary>
        public void remove_ValueChanged(IDReadLoopCountEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDReadLoopCountEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDReadLoopCountEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_ValueChangedDelegate != null) && (SinkHelper.m_ValueChangedDelegate.Equals(handler) == true))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
                                // count is the list size before RemoveAt. When it was 1, the last
                                // subscriber is gone, so the COM reference is released and state
                                // returns to uninitialised.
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
        /// No COM work here; the connection point is looked up lazily by the first add.
        /// </summary>
        public IDReadLoopCountEvents_EventProvider (object container)
        {
            m_wkConnectionPointContainer = new WeakReference(((IConnectionPointContainer) container), false);
        }

        /// <summary>
        /// The explicit event routes += and -= to the methods above.
        /// </summary>
        event IDReadLoopCountEvents_ValueChangedEventHandler IDReadLoopCountEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises each remaining sink and releases the connection point, unless nothing is
        /// advised, in which case it returns at once.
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

        public void Dispose()
        {
            // Dispose runs the clean-up: every sink is unadvised and the connection point released;
            // finalization is then suppressed.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
