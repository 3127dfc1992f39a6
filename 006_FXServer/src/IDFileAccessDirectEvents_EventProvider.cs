/*
 * Turns calls from a COM event source into .NET events. Each add accessor wraps the caller's
 * delegate in a new IDFileAccessDirectEvents_SinkHelper, registers that sink on the source's
 * connection point with Advise, and records it in a list. The source then calls the sink's
 * interface methods, and each one forwards to the delegate stored for that event. Init looks the
 * connection point up on the first add, and again on the first add after a teardown. Removing the
 * last handler of any event, or calling Dispose, unadvises, releases the connection point and
 * drops the list. All eight events share that list and connection point, and every path locks on
 * the provider itself.
 */
namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    /// <summary>
    /// This class processes events for the IDFileAccessDirectEvents sink interface
    /// and forwards them as events to a client.
    /// </summary>
    internal sealed class IDFileAccessDirectEvents_EventProvider : IDFileAccessDirectEvents_Event, IDisposable
    {
        #region Constructors

        public IDFileAccessDirectEvents_EventProvider(object ConnectionPointContainer_src)
        {
            // The source object must implement IConnectionPointContainer or this cast throws
            // InvalidCastException. Only the container is kept here: no connection point is
            // queried and nothing is advised until the first handler is added.
            this.m_ConnectionPointContainer = (IConnectionPointContainer)ConnectionPointContainer_src;
        }

        #endregion

        #region IDFileAccessDirectEvents_Event implementation

        /// <summary>
        /// Every add creates its own sink and its own Advise connection. With three handlers the
        /// source calls three sinks per event, and each sink forwards only the event whose delegate
        /// slot it holds.
        /// </summary>
        public event IDFileAccessDirectEvents_LineReadEventHandler LineRead
        {
            add
            {
                // This is the same monitor that Cleanup takes with lock (this). Add, remove and
                // Cleanup therefore cannot interleave their changes to the list and the connection
                // point.
                System.Threading.Monitor.Enter(this);
                try
                {
                    // This is the first subscription, or the first one after the last handler was
                    // removed or Cleanup ran. Init finds the connection point and creates a fresh
                    // empty list before the sink is advised.
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    // Advise hands the sink to the source and returns a cookie naming this
                    // connection. If it throws, the sink never reaches the list and the finally
                    // block still releases the monitor.
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    // The cookie is stored on the sink because remove and Cleanup need it for
                    // Unadvise.
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_LineReadDelegate = value;
                    // The list is the only record of live connections, and remove and Cleanup walk
                    // it. It holds sinks for all eight events, not just LineRead.
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    // The list is null when nothing was ever added, or after the last handler was
                    // removed or Cleanup ran. In that case removing a handler does nothing.
                    if (m_aEventSinkHelpers != null)
                    {
                        // The count is read once, before removal. The loop breaks right after
                        // RemoveAt, so it never indexes the shrunken list with the old count.
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            // Matching uses delegate equality on the LineRead slot only. Sinks
                            // made for other events have this slot null and are skipped. Only the
                            // first match is removed, so a handler added twice must be removed
                            // twice, and a handler that was never added leaves everything
                            // unchanged.
                            if (eventSinkHelper.m_LineReadDelegate != null && eventSinkHelper.m_LineReadDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                // The count is the size before removal, so 1 means the list is now
                                // empty. Because the list holds sinks for all events, this happens
                                // only when the last handler of any event goes. Example: with a
                                // LineRead and a LineWritten handler, removing LineRead sees count
                                // 2 and keeps the connection point. Removing LineWritten then sees
                                // count 1 and tears down, so the next add calls Init again.
                                if (count == 1)
                                {
                                    // ReleaseComObject accepts only runtime callable wrappers,
                                    // hence the IsComObject check.
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // The list is nulled together with the connection point, so
                                    // both are set or both are null. The add accessors rely on
                                    // this: after Init they use the list without checking it.
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        /// <summary>
        /// This follows the same add and remove pattern as LineRead, but the delegate is stored in
        /// and matched against m_LineWrittenDelegate. The list it shares with the other events
        /// decides when the connection is torn down.
        /// </summary>
        public event IDFileAccessDirectEvents_LineWrittenEventHandler LineWritten
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    // Only this slot is filled, so this sink ignores every other event call the
                    // source makes on it.
                    eventSink.m_LineWrittenDelegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            // A LineWritten handler is matched only against LineWritten slots, so
                            // the same delegate instance subscribed to another event is not
                            // removed here.
                            if (eventSinkHelper.m_LineWrittenDelegate != null && eventSinkHelper.m_LineWrittenDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        /// <summary>
        /// PartProgramCommentReaded follows the same pattern, with
        /// m_PartProgramCommentReadedDelegate as the slot that is filled on add and matched on
        /// remove.
        /// </summary>
        public event IDFileAccessDirectEvents_PartProgramCommentReadedEventHandler PartProgramCommentReaded
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_PartProgramCommentReadedDelegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (eventSinkHelper.m_PartProgramCommentReadedDelegate != null && eventSinkHelper.m_PartProgramCommentReadedDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                // Even when this is the only PartProgramCommentReaded handler,
                                // teardown happens here only if no sink for any other event
                                // remains in the list.
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        /// <summary>
        /// LineRead2 follows the same pattern using m_LineRead2Delegate. Its sink still receives
        /// the source's LineRead and LineRead3 calls, but it forwards only LineRead2.
        /// </summary>
        public event IDFileAccessDirectEvents_LineRead2EventHandler LineRead2
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_LineRead2Delegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (eventSinkHelper.m_LineRead2Delegate != null && eventSinkHelper.m_LineRead2Delegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        /// <summary>
        /// LineWritten2 follows the same pattern using m_LineWritten2Delegate. Add and remove run
        /// under the shared monitor, as for every other event here.
        /// </summary>
        public event IDFileAccessDirectEvents_LineWritten2EventHandler LineWritten2
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_LineWritten2Delegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (eventSinkHelper.m_LineWritten2Delegate != null && eventSinkHelper.m_LineWritten2Delegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        /// <summary>
        /// PartProgramCommentReaded2 follows the same pattern using
        /// m_PartProgramCommentReaded2Delegate.
        /// </summary>
        public event IDFileAccessDirectEvents_PartProgramCommentReaded2EventHandler PartProgramCommentReaded2
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_PartProgramCommentReaded2Delegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (eventSinkHelper.m_PartProgramCommentReaded2Delegate != null && eventSinkHelper.m_PartProgramCommentReaded2Delegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        /// <summary>
        /// LineRead3 follows the same pattern using m_LineRead3Delegate. Its remove scans the whole
        /// shared list, so the cost grows with the total number of handlers across all events.
        /// </summary>
        public event IDFileAccessDirectEvents_LineRead3EventHandler LineRead3
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_LineRead3Delegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (eventSinkHelper.m_LineRead3Delegate != null && eventSinkHelper.m_LineRead3Delegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        /// <summary>
        /// PartProgramCommentReaded3 follows the same pattern using
        /// m_PartProgramCommentReaded3Delegate.
        /// </summary>
        public event IDFileAccessDirectEvents_PartProgramCommentReaded3EventHandler PartProgramCommentReaded3
        {
            add
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    IDFileAccessDirectEvents_SinkHelper eventSink = new IDFileAccessDirectEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(eventSink, out cookie);
                    eventSink.m_dwCookie = cookie;
                    eventSink.m_PartProgramCommentReaded3Delegate = value;
                    this.m_aEventSinkHelpers.Add(eventSink);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
            remove
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int count = m_aEventSinkHelpers.Count;

                        for (int index = 0; index < count; ++index)
                        {
                            IDFileAccessDirectEvents_SinkHelper eventSinkHelper = (IDFileAccessDirectEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (eventSinkHelper.m_PartProgramCommentReaded3Delegate != null && eventSinkHelper.m_PartProgramCommentReaded3Delegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                                if (count == 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }

        #endregion

        #region IDisposable

        /// <summary>
        /// Tears down every connection at once. It unadvises each stored cookie, releases the COM
        /// connection point and drops the list. The provider is left as it was after construction,
        /// so a later add reconnects through Init.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // A null connection point means nothing is advised: no handler was ever added, the
                // last one was removed, or Cleanup already ran. A second Dispose therefore returns
                // here.
                if (this.m_ConnectionPoint == null)
                    return;
                // The loop only reads the list. Helpers stay in it until the whole list is dropped
                // below.
                foreach (IDFileAccessDirectEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>IDisposable.Dispose method.</summary>
        public void Dispose()
        {
            // Take this object off the finalisation queue and prevent finalisation
            // to avoid duplicated efforts.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Helper methods

        /// <summary>
        /// Init is called only from an add accessor, under the monitor, when the connection point
        /// is null.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            // This is the fixed interface ID that FindConnectionPoint looks up in the container.
            // Changing it selects a different connection point.
            Guid eventsGuid = new Guid( 0x1dbfcc33, 0xfdf6, 
                                        0x4f3a, 0xbf, 0x10, 
				                        0x55, 0xfc, 0x9c, 0x8b, 0xe6, 0xfe );

            // This is the interop form of FindConnectionPoint, so a failing result surfaces as an
            // exception. The assignment below is then skipped, m_ConnectionPoint stays null, and
            // the next add tries again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
            this.m_ConnectionPoint = tempConnectionPoint;

            // A new empty list is created here. Init runs only while the connection point is null,
            // which is also when the list is null.
            this.m_aEventSinkHelpers = new ArrayList();
        }
        #endregion

        #region Private Data Members
        /// <summary>
        /// Set once by the constructor and kept for the provider's lifetime, so Init can look the
        /// connection point up again after a teardown.
        /// </summary>
        System.Runtime.InteropServices.ComTypes.IConnectionPointContainer   m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per added handler, across all events. It is null before the first
        /// add and after a teardown.
        /// </summary>
        System.Collections.ArrayList                                        m_aEventSinkHelpers;
        /// <summary>
        /// A null value here is the "not connected" flag tested by the add accessors and by
        /// Cleanup.
        /// </summary>
        System.Runtime.InteropServices.ComTypes.IConnectionPoint            m_ConnectionPoint;
        #endregion
    };
    /// <summary>
    /// Acts as a helper class for dispatching events on the IDFileAccessDirectEvents outgoing
    /// interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None),
	 TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDFileAccessDirectEvents_SinkHelper : IDFileAccessDirectEvents
    {
        /// <summary>
        /// The provider's add accessors fill exactly one of these slots per sink. The rest stay
        /// null, so calls for other events reach this sink and are dropped.
        /// </summary>
        public IDFileAccessDirectEvents_LineReadEventHandler  m_LineReadDelegate;
        public IDFileAccessDirectEvents_LineWrittenEventHandler  m_LineWrittenDelegate;
        public IDFileAccessDirectEvents_PartProgramCommentReadedEventHandler  m_PartProgramCommentReadedDelegate;
        public IDFileAccessDirectEvents_LineRead2EventHandler  m_LineRead2Delegate;
        public IDFileAccessDirectEvents_LineWritten2EventHandler  m_LineWritten2Delegate;
        public IDFileAccessDirectEvents_PartProgramCommentReaded2EventHandler  m_PartProgramCommentReaded2Delegate;
        public IDFileAccessDirectEvents_LineRead3EventHandler  m_LineRead3Delegate;
        public IDFileAccessDirectEvents_PartProgramCommentReaded3EventHandler  m_PartProgramCommentReaded3Delegate;
        /// <summary>
        /// The cookie returned by Advise for this sink. The provider passes it to Unadvise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal, so sinks are created only from this assembly. All slots start null, so the
        /// sink forwards nothing until one is assigned.
        /// </summary>
        internal IDFileAccessDirectEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_LineReadDelegate = null;
            this.m_LineWrittenDelegate = null;
            this.m_PartProgramCommentReadedDelegate = null;
            this.m_LineRead2Delegate = null;
            this.m_LineWritten2Delegate = null;
            this.m_PartProgramCommentReaded2Delegate = null;
            this.m_LineRead3Delegate = null;
            this.m_PartProgramCommentReaded3Delegate = null;
        }

        /// <summary>
        /// The COM source calls this through the IDFileAccessDirectEvents interface. The arguments
        /// go to the handler unchanged when a LineRead delegate is held; otherwise the call does
        /// nothing.
        /// </summary>
        public void LineRead(short ProcessingState, short Line, short ChannelNo, string CurrentNCBlock)
        {
            if (this.m_LineReadDelegate != null)
                this.m_LineReadDelegate(ProcessingState, Line, ChannelNo, CurrentNCBlock);
        }

        /// <summary>
        /// Same forwarding as LineRead: the line and channel pass through unchanged when the
        /// LineWritten slot is set.
        /// </summary>
        public void LineWritten(short Line, short ChannelNo)
        {
            if (this.m_LineWrittenDelegate != null)
                this.m_LineWrittenDelegate(Line, ChannelNo);
        }

        public void PartProgramCommentReaded(short StartLine, short ChannelNo, string PartProgramComment)
        {
            if (this.m_PartProgramCommentReadedDelegate != null)
                this.m_PartProgramCommentReadedDelegate(StartLine, ChannelNo, PartProgramComment);
        }

        /// <summary>
        /// Unlike LineRead, the line number is an int rather than a short, and the first argument
        /// is IPOState.
        /// </summary>
        public void LineRead2(short IPOState, int Line, short ChannelNo, string CurrentNCBlock)
        {
            if (this.m_LineRead2Delegate != null)
                this.m_LineRead2Delegate(IPOState, Line, ChannelNo, CurrentNCBlock);
        }

        public void LineWritten2(int Line, short ChannelNo)
        {
            if (this.m_LineWritten2Delegate != null)
                this.m_LineWritten2Delegate(Line, ChannelNo);
        }

        /// <summary>
        /// The start line is an int here, against the short in PartProgramCommentReaded.
        /// </summary>
        public void PartProgramCommentReaded2(int StartLine, short ChannelNo, string PartProgramComment)
        {
            if (this.m_PartProgramCommentReaded2Delegate != null)
                this.m_PartProgramCommentReaded2Delegate(StartLine, ChannelNo, PartProgramComment);
        }

        /// <summary>
        /// The arguments pass through in the order the source supplies them, including
        /// iNotLoadedData, with no checks.
        /// </summary>
        public void LineRead3(int Line, int iNotLoadedData, short ChannelNo, string CurrentNCSet)
        {
            if (this.m_LineRead3Delegate != null)
                this.m_LineRead3Delegate(Line, iNotLoadedData, ChannelNo, CurrentNCSet);
        }

        /// <summary>
        /// Forwards three strings in place of the single comment of the earlier versions, and takes
        /// an int start line.
        /// </summary>
        public void PartProgramCommentReaded3(int StartLine, short ChannelNo, string PartProgramName, string InterpreterBuild, string OEMInformation)
        {
            if (this.m_PartProgramCommentReaded3Delegate != null)
                this.m_PartProgramCommentReaded3Delegate(StartLine, ChannelNo, PartProgramName, InterpreterBuild, OEMInformation);
        }
    }
}
