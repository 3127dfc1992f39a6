/*
 * Lets managed handlers subscribe to a COM object's outgoing event interface through a COM
 * connection point. On the first subscription, the provider looks up the connection point. Each
 * handler added then gets its own sink helper, which is advised to that point and kept, with its
 * cookie, in one shared list. When COM calls ValueChanged or ValueChanged2 on a sink, the sink
 * forwards the arguments to its delegate. Removing the last sink, or disposing the provider,
 * releases the connection point, so a later subscription repeats the lookup.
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
    public sealed class IDReadAngularOffsetEvents_SinkHelper : FXServer.IDReadAngularOffsetEvents
    {
        /// <summary>
        /// Each helper is created for a single subscription, so at most one of these two delegates
        /// is ever set on a given helper.
        /// </summary>
        public IDReadAngularOffsetEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDReadAngularOffsetEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;

        /// <summary>
        /// Cookie that Advise returned for this helper; the provider hands it back to Unadvise on
        /// remove and in Cleanup.
        /// </summary>
        public int m_dwCookie;
        #region IDReadAngularOffsetEvents Members
        /// <summary>
        /// Called by COM through the event interface. The null check drops calls reaching a helper
        /// made for the other event, or one whose delegate is not yet assigned.
        /// </summary>
        public void ValueChanged(short axis, int value)
        {
            if ((m_ValueChangedDelegate != null))
            {
                m_ValueChangedDelegate(axis, value);
            }
        }
        public void ValueChanged2(short axis, double value)
        {
            if ((m_ValueChanged2Delegate != null))
            {
                m_ValueChanged2Delegate(axis, value);
            }
        }
        #endregion
        internal IDReadAngularOffsetEvents_SinkHelper()
        {
            m_dwCookie = 0;

            m_ValueChangedDelegate = null;
            m_ValueChanged2Delegate = null;
        }
    }

    /// <summary>
    ///     WARNING:  Please do not modify the contents of this file.  If it is
    ///     regenerated, any modifications that have been made may be lost.
    /// </summary>
    internal sealed partial class IDReadAngularOffsetEvents_EventProvider : FXServer.IDReadAngularOffsetEvents_Event, IDisposable
    {
        /// <summary>
        /// Cast from the constructor argument; used only by Init.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds the sinks of both events together, so its count is the number of live
        /// subscriptions across ValueChanged and ValueChanged2. It is null before Init and again
        /// after the last removal or Cleanup.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint tmpConnectionPoint = null;
            Guid tmpIID;
            tmpIID = new Guid(new byte[] {
                    191,
                    3,
                    249,
                    36,
                    53,
                    6,
                    208,
                    76,
                    163,
                    163,
                    123,
                    89,
                    82,
                    183,
                    77,
                    181});
            // This FindConnectionPoint reports failure by throwing, so neither field below gets
            // set and the next add calls Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);

            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        #region IDReadAngularOffsetEvents_Event Members
        public event IDReadAngularOffsetEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                // Locking on the provider keeps adds, removes and Cleanup from interleaving while
                // they read and replace the connection point and the list.
                lock (this)
                {
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    FXServer.IDReadAngularOffsetEvents_SinkHelper tmpSink = null;
                    int tmpCookie = 0;
                    tmpSink = new FXServer.IDReadAngularOffsetEvents_SinkHelper();
                    // Advise registers the sink and returns its cookie. The delegate is only set
                    // afterwards, so an event fired in between is dropped; if Advise throws, the
                    // sink never enters the list.
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);

                    tmpSink.m_dwCookie = tmpCookie;
                    // Delegate.Combine with a null first argument returns value itself, so the
                    // sink holds exactly the handler being added.
                    tmpSink.m_ValueChangedDelegate = ((FXServer.IDReadAngularOffsetEvents_ValueChangedEventHandler)(System.Delegate.Combine(tmpSink.m_ValueChangedDelegate, value)));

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
                            FXServer.IDReadAngularOffsetEvents_SinkHelper tmpSink = ((FXServer.IDReadAngularOffsetEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
                            // Delegate equality compares target and method. Only the first
                            // matching sink is removed, so a handler added twice needs two
                            // removes.
                            if (((tmpSink.m_ValueChangedDelegate != null)
                                        && tmpSink.m_ValueChangedDelegate.Equals(value)))
                            {
                                m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                                // tmpCount was read before RemoveAt, so 1 means this was the only
                                // sink. With one ValueChanged and one ValueChanged2 handler the
                                // count is 2, so the first removal keeps the connection point and
                                // the second releases it.
                                if ((tmpCount == 1))
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Leaving at once avoids indexing the shortened list with the
                                // stale tmpCount.
                                break;
                            }
                            tmpIndex = (tmpIndex + 1);
                        }
                    }
                }
            }
        }
        public event IDReadAngularOffsetEvents_ValueChanged2EventHandler ValueChanged2
        {
            add
            {
                lock (this)
                {
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    FXServer.IDReadAngularOffsetEvents_SinkHelper tmpSink = null;
                    int tmpCookie = 0;
                    tmpSink = new FXServer.IDReadAngularOffsetEvents_SinkHelper();
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);

                    tmpSink.m_dwCookie = tmpCookie;
                    tmpSink.m_ValueChanged2Delegate = ((FXServer.IDReadAngularOffsetEvents_ValueChanged2EventHandler)(System.Delegate.Combine(tmpSink.m_ValueChanged2Delegate, value)));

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
                            FXServer.IDReadAngularOffsetEvents_SinkHelper tmpSink = ((FXServer.IDReadAngularOffsetEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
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
        #endregion
        public IDReadAngularOffsetEvents_EventProvider(object connectionPointContainerObject)
        {
            m_ConnectionPointContainer = ((IConnectionPointContainer)(connectionPointContainerObject));
        }
        /// <summary>
        /// Unadvises every remaining sink by its cookie before releasing the connection point; it
        /// returns immediately when nothing is connected.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadAngularOffsetEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Safe to call repeatedly, because Cleanup returns early once the connection point is
        /// null.
        /// </summary>
        public void Dispose() {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
}
