/*
 * Exposes four COM events, ValidChanged, PositionChanged, DeltaChanged and OffsetChanged, as .NET
 * events, each carrying two object arguments. The sink helper implements the COM event interface
 * and forwards each callback to the delegate for that event, if one is set. The provider shares
 * one connection point and one sink list across all four events. The first add of any event runs
 * Init, each add advises a separate sink with a single delegate set, and each remove unadvises one
 * sink. The connection point is released only when the list becomes empty, or on Dispose.
 */
namespace CydeRio
{ 
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    /// <summary>
    /// One sink per subscription: an add method fills exactly one of the four delegate fields, so a
    /// sink reacts to only one event even though the connection point calls all four methods on it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadDuplicateAxisEvents_SinkHelper : IDReadDuplicateAxisEvents
    {
        public IDReadDuplicateAxisEvents_ValidChangedEventHandler m_ValidChangedDelegate;
        public IDReadDuplicateAxisEvents_PositionChangedEventHandler m_PositionChangedDelegate;
        public IDReadDuplicateAxisEvents_DeltaChangedEventHandler m_DeltaChangedDelegate;
        public IDReadDuplicateAxisEvents_OffsetChangedEventHandler m_OffsetChangedDelegate;
        /// <summary>
        /// Cookie from Advise; remove and Cleanup pass it to Unadvise.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Called by the COM source on every advised sink; only a sink whose ValidChanged delegate
        /// is set forwards the two objects, and the rest return without effect.
        /// </summary>
        public void ValidChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (m_ValidChangedDelegate != null)
            {
                m_ValidChangedDelegate(vtArrayIndex, vtArrayValues);
                return;
            }
        }
        /// <summary>
        /// Same forwarding for PositionChanged; both arguments are passed through without
        /// inspection.
        /// </summary>
        public void PositionChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (m_PositionChangedDelegate != null)
            {
                m_PositionChangedDelegate(vtArrayIndex, vtArrayValues);
                return;
            }
        }
        /// <summary>
        /// Same forwarding for DeltaChanged.
        /// </summary>
        public void DeltaChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (m_DeltaChangedDelegate != null)
            {
                m_DeltaChangedDelegate(vtArrayIndex, vtArrayValues);
                return;
            }
        }
        /// <summary>
        /// Same forwarding for OffsetChanged.
        /// </summary>
        public void OffsetChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (m_OffsetChangedDelegate != null)
            {
                m_OffsetChangedDelegate(vtArrayIndex, vtArrayValues);
                return;
            }
        }

        /// <summary>
        /// All four delegates start null, so a sink fires nothing until an add method sets one.
        /// </summary>
        internal IDReadDuplicateAxisEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValidChangedDelegate = null;
            m_PositionChangedDelegate = null;
            m_DeltaChangedDelegate = null;
            m_OffsetChangedDelegate = null;
        }
    }
    internal sealed partial class IDReadDuplicateAxisEvents_EventProvider : IDReadDuplicateAxisEvents_Event, IDisposable
    {
        /// <summary>
        /// Weak reference to the container; Init dereferences it, so the container must still be
        /// alive when the first handler of any event is added.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Holds sinks for all four events together, so removing one event's last handler keeps the
        /// connection point while other events still have sinks.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add and after the list empties; its null state is the switch for
        /// lazy Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point for the event interface by its GUID and replaces the sink
        /// list with an empty one; it is only called while m_ConnectionPoint is null, so no advised
        /// sinks are dropped.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid riidEvent;
            riidEvent = new Guid(new Byte[] {24, 243, 224, 125, 132, 243, 59, 73, 148, 60, 106, 92, 191, 7, 140, 15});
            ((IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riidEvent, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Under the lock: initialise if needed, advise a new sink, then record the cookie and
        /// handler and append the sink. If Advise throws, the sink never enters the list.
        /// </summary>
        public void add_ValidChanged(IDReadDuplicateAxisEvents_ValidChangedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDReadDuplicateAxisEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_ValidChangedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Walks the shared list for the first sink whose ValidChanged delegate equals handler;
        /// sinks for the other three events have null there and are skipped. No match, or a null
        /// list, leaves everything unchanged.
        /// </summary>
        public void remove_ValidChanged(IDReadDuplicateAxisEvents_ValidChangedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_ValidChangedDelegate != null) && (SinkHelper.m_ValidChangedDelegate.Equals(handler) == true))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
                                // count is the list size before removal. The connection point is
                                // released only when this was the last sink of any event.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Stops after one match, so a handler added twice needs two
                                // removes.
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
        /// Same as add_ValidChanged, but fills the PositionChanged slot.
        /// </summary>
        public void add_PositionChanged(IDReadDuplicateAxisEvents_PositionChangedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDReadDuplicateAxisEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_PositionChangedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Matches on the PositionChanged delegate. With one ValidChanged and one PositionChanged
        /// sink, removing the PositionChanged handler sees count 2, unadvises its sink and keeps
        /// the connection point; removing the ValidChanged handler afterwards sees count 1 and
        /// releases it.
        /// </summary>
        public void remove_PositionChanged(IDReadDuplicateAxisEvents_PositionChangedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_PositionChangedDelegate != null) && (SinkHelper.m_PositionChangedDelegate.Equals(handler) == true))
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
        /// Same as add_ValidChanged, but fills the DeltaChanged slot.
        /// </summary>
        public void add_DeltaChanged(IDReadDuplicateAxisEvents_DeltaChangedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDReadDuplicateAxisEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_DeltaChangedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Matches on the DeltaChanged delegate using delegate equality, so a separately created
        /// delegate for the same target and method removes the subscription.
        /// </summary>
        public void remove_DeltaChanged(IDReadDuplicateAxisEvents_DeltaChangedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_DeltaChangedDelegate != null) && (SinkHelper.m_DeltaChangedDelegate.Equals(handler) == true))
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
        /// Same steps again, for OffsetChanged.
        /// </summary>
        public void add_OffsetChanged(IDReadDuplicateAxisEvents_OffsetChangedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDReadDuplicateAxisEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_OffsetChangedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Matches on the OffsetChanged delegate; after the release branch runs, the next add of
        /// any event calls Init for a fresh connection point.
        /// </summary>
        public void remove_OffsetChanged(IDReadDuplicateAxisEvents_OffsetChangedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDReadDuplicateAxisEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_OffsetChangedDelegate != null) && (SinkHelper.m_OffsetChangedDelegate.Equals(handler) == true))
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
        /// Only records the container, and no COM call is made until an add; the cast throws
        /// InvalidCastException when container does not implement IConnectionPointContainer.
        /// </summary>
        public IDReadDuplicateAxisEvents_EventProvider (object container)
        {
            m_wkConnectionPointContainer = new WeakReference(((IConnectionPointContainer) container), false);
        }

        /// <summary>
        /// Each explicit interface event forwards += and -= to its add and remove method.
        /// </summary>
        event IDReadDuplicateAxisEvents_ValidChangedEventHandler IDReadDuplicateAxisEvents_Event.ValidChanged
        {
            add { this.add_ValidChanged(value); }
            remove { this.remove_ValidChanged(value); }
        }

        event IDReadDuplicateAxisEvents_PositionChangedEventHandler IDReadDuplicateAxisEvents_Event.PositionChanged
        {
            add { this.add_PositionChanged(value); }
            remove { this.remove_PositionChanged(value); }
        }

        event IDReadDuplicateAxisEvents_DeltaChangedEventHandler IDReadDuplicateAxisEvents_Event.DeltaChanged
        {
            add { this.add_DeltaChanged(value); }
            remove { this.remove_DeltaChanged(value); }
        }

        event IDReadDuplicateAxisEvents_OffsetChangedEventHandler IDReadDuplicateAxisEvents_Event.OffsetChanged
        {
            add { this.add_OffsetChanged(value); }
            remove { this.remove_OffsetChanged(value); }
        }

        /// <summary>
        /// Unadvises every remaining sink of all four events by cookie and releases the connection
        /// point; a null connection point means nothing is advised, so repeated calls do nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadDuplicateAxisEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
