/*
 * Connects managed handlers to the three events of a COM object's outgoing event interface through
 * a COM connection point. On the first subscription, the provider looks up the connection point.
 * Each handler added then gets its own sink helper, which is advised to that point and kept, with
 * its cookie, in one list shared by ValueChanged, ValueChanged2 and ValueChanged3. COM invokes the
 * sink's methods, and each forwards its arguments to that event's delegate. Removing the last sink
 * of any event, or disposing, releases the connection point, and the next subscription repeats the
 * lookup.
 */
namespace FXServer
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    ///     WARNING:  Please do not modify the contents of this file.  If it is
    ///     regenerated, any modifications that have been made may be lost.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadELSEvents_SinkHelper : FXServer.IDReadELSEvents
    {
        /// <summary>
        /// Only the delegate for the event a helper was created for is ever set; the other two stay
        /// null, so the matching sink methods do nothing.
        /// </summary>
        public IDReadELSEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDReadELSEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;
        public IDReadELSEvents_ValueChanged3EventHandler m_ValueChanged3Delegate;

        /// <summary>
        /// Cookie that Advise returned for this helper; the provider needs it to Unadvise the sink
        /// on remove and in Cleanup.
        /// </summary>
        public int m_dwCookie;
        #region IDReadELSEvents Members
        /// <summary>
        /// Invoked by COM on the sink. A null delegate means this helper belongs to another event
        /// or has not received its handler yet, and the call is ignored.
        /// </summary>
        public void ValueChanged(short axis, double value, short status)
        {
            if ((m_ValueChangedDelegate != null))
            {
                m_ValueChangedDelegate(axis, value, status);
            }
        }
        public void ValueChanged2(int handle, double value, short status)
        {
            if ((m_ValueChanged2Delegate != null))
            {
                m_ValueChanged2Delegate(handle, value, status);
            }
        }
        /// <summary>
        /// The values argument arrives as object, in whatever form COM marshals it. It is passed to
        /// the handler untouched, together with axis, count and status.
        /// </summary>
        public void ValueChanged3(int handle, object values, short axis, short count, short status)
        {
            if ((m_ValueChanged3Delegate != null))
            {
                m_ValueChanged3Delegate(handle, values, axis, count, status);
            }
        }
        #endregion
        internal IDReadELSEvents_SinkHelper()
        {
            m_dwCookie = 0;

            m_ValueChangedDelegate = null;
            m_ValueChanged2Delegate = null;
            m_ValueChanged3Delegate = null;
        }
    }

    /// <summary>
    ///     WARNING:  Please do not modify the contents of this file.  If it is
    ///     regenerated, any modifications that have been made may be lost.
    /// </summary>
    internal sealed partial class IDReadELSEvents_EventProvider : FXServer.IDReadELSEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// All sinks of the three events share this list, so its count decides when the connection
        /// point is released. It is null before Init and after the last removal or Cleanup.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint tmpConnectionPoint = null;
            Guid tmpIID;
            tmpIID = new Guid(new byte[] {
                    111,
                    178,
                    39,
                    10,
                    1,
                    164,
                    210,
                    68,
                    134,
                    184,
                    95,
                    96,
                    144,
                    53,
                    180,
                    38});
            // The IID built above selects the outgoing interface to connect to. A failing lookup
            // throws before either field is assigned, so the provider stays uninitialised and a
            // later add retries.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);

            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        #region IDReadELSEvents_Event Members
        public event IDReadELSEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                // The lock on the provider stops adds, removes and Cleanup from interleaving while
                // they change the connection point or the list.
                lock (this)
                {
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    FXServer.IDReadELSEvents_SinkHelper tmpSink = null;
                    int tmpCookie = 0;
                    tmpSink = new FXServer.IDReadELSEvents_SinkHelper();
                    // The sink is registered before its delegate is set, so an event fired in
                    // between reaches a null delegate and is dropped.
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);

                    tmpSink.m_dwCookie = tmpCookie;
                    // Delegate.Combine with a null first argument just returns value, so the new
                    // sink holds exactly this handler.
                    tmpSink.m_ValueChangedDelegate = ((FXServer.IDReadELSEvents_ValueChangedEventHandler)(System.Delegate.Combine(tmpSink.m_ValueChangedDelegate, value)));

                    // The helper is listed only after Advise succeeds, so every listed sink has a
                    // cookie that Unadvise can use.
                    m_aEventSinkHelpers.Add(tmpSink);
                }
            }
            remove
            {
                lock (this)
                {
                    // A remove before any add, or after the last sink is gone, finds a null list
                    // and does nothing. A handler that was never added also changes nothing.
                    if ((m_aEventSinkHelpers != null))
                    {
                        int tmpCount = m_aEventSinkHelpers.Count;
                        int tmpIndex = 0;
                        while ((tmpIndex < tmpCount))
                        {
                            FXServer.IDReadELSEvents_SinkHelper tmpSink = ((FXServer.IDReadELSEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
                            // Equals on delegates compares method and target. Only the first sink
                            // with an equal delegate is unadvised, so a handler added twice must
                            // be removed twice.
                            if (((tmpSink.m_ValueChangedDelegate != null)
                                        && tmpSink.m_ValueChangedDelegate.Equals(value)))
                            {
                                m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                                // tmpCount is the length before RemoveAt and counts sinks of all
                                // three events. With one ValueChanged and one ValueChanged3 sink
                                // it is 2, so this removal keeps the connection point; removing
                                // the other later sees 1 and releases it.
                                if ((tmpCount == 1))
                                {
                                    // ReleaseComObject throws for an object that is not a COM
                                    // object, which the IsComObject guard avoids.
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Leaving the loop at once matters, since tmpCount no longer
                                // matches the shortened list.
                                break;
                            }
                            tmpIndex = (tmpIndex + 1);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the ValueChanged pattern, but fills the sink's ValueChanged2 delegate and
        /// matches on it when removing.
        /// </summary>
        public event IDReadELSEvents_ValueChanged2EventHandler ValueChanged2
        {
            add
            {
                lock (this)
                {
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    FXServer.IDReadELSEvents_SinkHelper tmpSink = null;
                    int tmpCookie = 0;
                    tmpSink = new FXServer.IDReadELSEvents_SinkHelper();
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);

                    tmpSink.m_dwCookie = tmpCookie;
                    tmpSink.m_ValueChanged2Delegate = ((FXServer.IDReadELSEvents_ValueChanged2EventHandler)(System.Delegate.Combine(tmpSink.m_ValueChanged2Delegate, value)));

                    m_aEventSinkHelpers.Add(tmpSink);
                }
            }
            remove
            {
                lock (this)
                {
                    if ((m_aEventSinkHelpers != null))
                    {
                        int tmpCount = m_aEventSinkHelpers.Count;
                        int tmpIndex = 0;
                        while ((tmpIndex < tmpCount))
                        {
                            FXServer.IDReadELSEvents_SinkHelper tmpSink = ((FXServer.IDReadELSEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
                            if (((tmpSink.m_ValueChanged2Delegate != null)
                                        && tmpSink.m_ValueChanged2Delegate.Equals(value)))
                            {
                                m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                                if ((tmpCount == 1))
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpIndex = (tmpIndex + 1);
                        }
                    }
                }
            }
        }
        public event IDReadELSEvents_ValueChanged3EventHandler ValueChanged3
        {
            add
            {
                lock (this)
                {
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    FXServer.IDReadELSEvents_SinkHelper tmpSink = null;
                    int tmpCookie = 0;
                    tmpSink = new FXServer.IDReadELSEvents_SinkHelper();
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);

                    tmpSink.m_dwCookie = tmpCookie;
                    tmpSink.m_ValueChanged3Delegate = ((FXServer.IDReadELSEvents_ValueChanged3EventHandler)(System.Delegate.Combine(tmpSink.m_ValueChanged3Delegate, value)));

                    m_aEventSinkHelpers.Add(tmpSink);
                }
            }
            remove
            {
                lock (this)
                {
                    if ((m_aEventSinkHelpers != null))
                    {
                        int tmpCount = m_aEventSinkHelpers.Count;
                        int tmpIndex = 0;
                        while ((tmpIndex < tmpCount))
                        {
                            FXServer.IDReadELSEvents_SinkHelper tmpSink = ((FXServer.IDReadELSEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
                            if (((tmpSink.m_ValueChanged3Delegate != null)
                                        && tmpSink.m_ValueChanged3Delegate.Equals(value)))
                            {
                                m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                                if ((tmpCount == 1))
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            tmpIndex = (tmpIndex + 1);
                        }
                    }
                }
            }
        }
        #endregion
        public IDReadELSEvents_EventProvider(object connectionPointContainerObject)
        {
            m_ConnectionPointContainer = ((IConnectionPointContainer)(connectionPointContainerObject));
        }
        /// <summary>
        /// Unadvises each remaining sink by its cookie, then releases and clears the connection
        /// point. If nothing was initialised, or Cleanup already ran, it returns at once.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadELSEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup unadvises every sink and releases the connection point; suppressing finalization afterwards
        /// keeps that cleanup from running a second time.
        /// </summary>
        public void Dispose() {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
}
