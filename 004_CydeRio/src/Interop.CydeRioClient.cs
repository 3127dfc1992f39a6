/*
 * Sink helpers are the objects a COM event source calls back through: each implements one event
 * interface and forwards every callback to the delegate stored in it, and drops the call when that
 * delegate is null. The system-time event provider links them to a connection point the same way
 * the read-event providers do. It finds the connection point lazily, advises one sink per added
 * handler, keeps the cookie on the sink for unadvising, and releases the connection point when its
 * last sink goes or on Dispose. Its two events share one sink list and one connection point.
 */
namespace CydeRio
{
    using System;
    using System.Collections;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;

    /// <summary>
    /// With ClassInterfaceType.None the runtime generates no class interface, so COM reaches this
    /// sink only through the event interface it implements; FHidden hides the type in type-library
    /// browsers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDSystemTimeEvents_SinkHelper : IDSystemTimeEvents
    {
        /// <summary>
        /// The provider sets only the field for the event being added, so on any one sink one of
        /// these two delegates stays null.
        /// </summary>
        public IDSystemTimeEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDSystemTimeEvents_TimeWrittenEventHandler m_TimeWrittenDelegate;
        /// <summary>
        /// Cookie from Advise, written by the provider and passed back to Unadvise; zero until
        /// Advise returns.
        /// </summary>
        public int m_dwCookie;

        internal IDSystemTimeEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_TimeWrittenDelegate = null;
        }

        /// <summary>
        /// COM calls this on every advised sink, so a sink added for ValueChanged also receives it
        /// and drops it because its TimeWritten delegate is null.
        /// </summary>
        public void TimeWritten(short res)
        {
            if (this.m_TimeWrittenDelegate != null)
            {
                this.m_TimeWrittenDelegate(res);
            }
            else
            {
                return;
            }
        }

        /// <summary>
        /// Both arguments are forwarded as received; a sink added for TimeWritten drops this call.
        /// </summary>
        public void ValueChanged(object getVal, object setVal)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(getVal, setVal);
            }
            else
            {
                return;
            }
        }
    }

    /// <summary>
    /// Same shape as the system-time sink, with one delegate field for each callback of its event
    /// interface.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDBatteryTimeEvents_SinkHelper : IDBatteryTimeEvents
    {
        public IDBatteryTimeEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDBatteryTimeEvents_TimeWrittenEventHandler m_TimeWrittenDelegate;
        /// <summary>
        /// Advise cookie, stored here by whichever code advises this sink.
        /// </summary>
        public int m_dwCookie;

        internal IDBatteryTimeEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_TimeWrittenDelegate = null;
        }

        /// <summary>
        /// Does nothing when no TimeWritten delegate is set.
        /// </summary>
        public void TimeWritten(short res)
        {
            if (this.m_TimeWrittenDelegate != null)
            {
                this.m_TimeWrittenDelegate(res);
            }
            else
            {
                return;
            }
        }

        public void ValueChanged(object getVal, object setVal)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(getVal, setVal);
            }
            else
            {
                return;
            }
        }
    }

    /// <summary>
    /// Forwards ValueChanged with both arguments unchanged to its single delegate; the
    /// equivalent-address provider creates one per handler.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadEquivalentAddressEvents_SinkHelper : IDReadEquivalentAddressEvents
    {
        public IDReadEquivalentAddressEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;

        internal IDReadEquivalentAddressEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }

        /// <summary>
        /// A null delegate makes this a no-op, which covers a callback arriving after Advise but
        /// before the provider stores the handler.
        /// </summary>
        public void ValueChanged(object AdrNr, object Index)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(AdrNr, Index);
            }
            else
            {
                return;
            }
        }
    }

    /// <summary>
    /// Sink for the PLC variable list events, created one per handler by its provider.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadPlcVarListEvents_SinkHelper : IDReadPlcVarListEvents
    {
        public IDReadPlcVarListEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;

        internal IDReadPlcVarListEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }

        /// <summary>
        /// Passes both received values straight to the stored handler.
        /// </summary>
        public void ValueChanged(object Name, object Value)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(Name, Value);
            }
            else
            {
                return;
            }
        }
    }

    /// <summary>
    /// Sink for the program tree events; it carries one string per callback.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadProgramTreeEvents_SinkHelper : IDReadProgramTreeEvents
    {
        public IDReadProgramTreeEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;

        internal IDReadProgramTreeEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }

        /// <summary>
        /// Forwards the string as received, or drops the call if no handler is set.
        /// </summary>
        public void ValueChanged(string val)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(val);
            }
            else
            {
                return;
            }
        }
    }

    /// <summary>
    /// Sink for the single machine parameter events, with one delegate and its cookie.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadSingleMachineparamEvents_SinkHelper : IDReadSingleMachineparamEvents
    {
        public IDReadSingleMachineparamEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;

        internal IDReadSingleMachineparamEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }

        /// <summary>
        /// Forwards the received string to the handler when one is set.
        /// </summary>
        public void ValueChanged(string value)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(value);
            }
            else
            {
                return;
            }
        }
    }

    /// <summary>
    /// Sink for the solicited input events, with one delegate and its cookie.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadSolicitedInputEvents_SinkHelper : IDReadSolicitedInputEvents
    {
        public IDReadSolicitedInputEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;

        internal IDReadSolicitedInputEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }

        /// <summary>
        /// Forwards both short arguments unchanged to the handler when one is set.
        /// </summary>
        public void ValueChanged(short InputNr, short val)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(InputNr, val);
            }
            else
            {
                return;
            }
        }
    }

    internal sealed partial class IDSystemTimeEvents_EventProvider : IDSystemTimeEvents_Event, IDisposable
    {
        /// <summary>
        /// Shared by both events: TimeWritten and ValueChanged sinks sit in one list, in add order.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// One connection point serves both events, since both callbacks belong to the same event
        /// interface.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        private WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// Captures the container weakly; no COM call is made until the first handler of either
        /// event is added.
        /// </summary>
        public IDSystemTimeEvents_EventProvider(object pConnectionPointContainer)
        {
            this.m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer) pConnectionPointContainer, false);
        }

        /// <summary>
        /// Run by whichever event's add comes first, or by the first add after the connection point
        /// was released.
        /// </summary>
        private void Init()
        {
            object connectionPointContainer = this.m_wkConnectionPointContainer.Target;
            IConnectionPoint pCP = null;
            // Interface ID of the system-time event interface, given here as a string.
            Guid riid = new Guid("344A51C6-7354-45FE-BFBB-A6BB07986696");
            ((IConnectionPointContainer) connectionPointContainer).FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each added TimeWritten handler gets its own sink, advised separately from any
        /// ValueChanged sinks.
        /// </summary>
        public event IDSystemTimeEvents_TimeWrittenEventHandler TimeWritten
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDSystemTimeEvents_SinkHelper phSink = new IDSystemTimeEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The new sink is advised for the whole interface, so it is also called for
                    // ValueChanged and ignores those calls.
                    this.m_ConnectionPoint.Advise(phSink, out pdwCookie);
                    phSink.m_dwCookie = pdwCookie;
                    // Only the TimeWritten field is set; the ValueChanged field keeps the null
                    // from the constructor.
                    phSink.m_TimeWrittenDelegate = value;
                    this.m_aEventSinkHelpers.Add(phSink);
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
            remove
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // count includes sinks of both events, not just TimeWritten ones.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDSystemTimeEvents_SinkHelper helper = (IDSystemTimeEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Sinks added for ValueChanged have a null TimeWritten delegate, so
                            // this check skips them and only TimeWritten sinks can match.
                            if ((helper.m_TimeWrittenDelegate != null) && helper.m_TimeWrittenDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Removing the only TimeWritten handler while one ValueChanged
                                // handler remains gives count 2 and keeps the connection point; it
                                // is released only when the last sink of either kind goes.
                                if (count <= 1)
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
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
        }

        /// <summary>
        /// Mirrors TimeWritten and shares its lock, sink list and connection point.
        /// </summary>
        public event IDSystemTimeEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDSystemTimeEvents_SinkHelper phSink = new IDSystemTimeEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The sink is advised before its handler is set, so an early callback reaches
                    // a null delegate and is dropped.
                    this.m_ConnectionPoint.Advise(phSink, out pdwCookie);
                    phSink.m_dwCookie = pdwCookie;
                    phSink.m_ValueChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(phSink);
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
            remove
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDSystemTimeEvents_SinkHelper helper = (IDSystemTimeEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Sinks added for TimeWritten have a null ValueChanged delegate, so
                            // only ValueChanged sinks can match here.
                            if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The same shared count as TimeWritten: the connection point goes
                                // only when no sink of either kind is left.
                                if (count <= 1)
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
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
        }

        /// <summary>
        /// Unadvises the sinks of both events in a single pass and releases the shared connection
        /// point.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Sinks of both kinds are unadvised alike, each by its own cookie.
                foreach (IDSystemTimeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Tears down both events at once, then suppresses finalization.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
