/*
 * Wraps COM error-handling, history, message-manager and configuration components for .NET. The
 * ComImport classes forward method calls by dispatch ID to the COM objects. Each event provider
 * turns .NET event subscriptions into COM connection-point advisories, starting from the COM
 * object's IConnectionPointContainer. The first subscription looks up one connection point by a
 * fixed interface ID and creates the helper list. Every add creates a fresh sink helper holding
 * just that one delegate, advises it and records its cookie; the COM side then calls every advised
 * helper, and a helper forwards only when its own delegate is set. Removing the last subscription,
 * or Dispose, unadvises and releases the connection point, so a later add starts again from Init.
 */
namespace FXLog
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using UCO = System.Runtime.InteropServices;

    /// <summary>
    /// COM-imported coclass with this CLSID. ClassInterface((short) 0) is ClassInterfaceType.None,
    /// so no class interface is generated. ComSourceInterfaces names _IErrorHandlerEvents as the
    /// outgoing interface, in a list ended by two null characters, so the events below are tied to
    /// that interface.
    /// </summary>
    [Guid("DE100C9F-123A-4C93-8A9A-1E2F88E184AA")]
    [ClassInterface((short) 0)]
    [TypeLibType((short) 2)]
    [ComSourceInterfaces("FXLog._IErrorHandlerEvents\0\0")]
    [ComImport]
    public class ErrorHandlerClass : IErrorHandler, ErrorHandler, _IErrorHandlerEvents_Event
    {
        /// <summary>
        /// The extern methods have no managed body. InternalCall with MethodCodeType.Runtime lets
        /// the runtime route each call to the underlying COM object, and the DispId gives the
        /// dispatch number for that call.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetChannel([In] short CncNumber, [In] short channel);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void FireAll();
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AcceptBootSysMessage([In] short cnc);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AcceptException([In] short cnc);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(7)]
        public virtual extern void LockAllEvent([In] short value);
        /// <summary>
        /// The extern events have no managed add/remove bodies; subscriptions go through the
        /// runtime's COM event support for the source interface named above.
        /// </summary>
        public virtual extern event _IErrorHandlerEvents_ErrorFromActiveCncEventHandler ErrorFromActiveCnc;
        public virtual extern event _IErrorHandlerEvents_ErrorOnCncEventHandler ErrorOnCnc;
        public virtual extern event _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler ErrorOnOtherChannel;
        public virtual extern event _IErrorHandlerEvents_ExceptionEventHandler Exception;
        /// <summary>
        /// Same arguments as ErrorFromActiveCnc, plus an ErrorTime value at the end.
        /// </summary>
        public virtual extern event _IErrorHandlerEvents_ErrorFromActiveCnc2EventHandler ErrorFromActiveCnc2;
    }

    /// <summary>
    /// Object the COM server calls back through _IErrorHandlerEvents. FHidden keeps it out of
    /// type-library listings, and ClassInterfaceType.None means COM sees only the implemented event
    /// interface. The provider creates one instance per subscription and sets exactly one of its
    /// delegate fields.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _IErrorHandlerEvents_SinkHelper : _IErrorHandlerEvents
    {
        /// <summary>
        /// The delegate fields are public so the event provider can set them after Advise and
        /// compare them during remove.
        /// </summary>
        public _IErrorHandlerEvents_ErrorFromActiveCncEventHandler m_ErrorFromActiveCncDelegate;
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this helper, handed back to Unadvise on
        /// removal; it stays 0 until Advise returns.
        /// </summary>
        public int m_dwCookie;
        public _IErrorHandlerEvents_ErrorOnCncEventHandler m_ErrorOnCncDelegate;
        public _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler m_ErrorOnOtherChannelDelegate;
        public _IErrorHandlerEvents_ExceptionEventHandler m_ExceptionDelegate;
        public _IErrorHandlerEvents_ErrorFromActiveCnc2EventHandler m_ErrorFromActiveCnc2Delegate;

        /// <summary>
        /// Internal, so helpers are created from inside this assembly, such as by the event
        /// providers; each starts with no cookie and no delegates.
        /// </summary>
        internal _IErrorHandlerEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ErrorFromActiveCncDelegate = null;
            this.m_ErrorOnCncDelegate = null;
            this.m_ErrorOnOtherChannelDelegate = null;
            this.m_ExceptionDelegate = null;
            this.m_ErrorFromActiveCnc2Delegate = null;
        }

        /// <summary>
        /// The COM server calls this on every advised helper when it raises the event. Only the
        /// helper subscribed to ErrorFromActiveCnc has this delegate, and the rest return doing
        /// nothing. The object arguments are forwarded unconverted, so handlers must cast them.
        /// </summary>
        public void ErrorFromActiveCnc(short CncNumber, short numberOfError, object ErrorTyp, object ErrorIndex, object ErrorNumber, object ErrorLine, object ErrorMessage)
        {
            // The null check also covers the gap in the provider's add between Advise and storing
            // the delegate, when a callback can already arrive.
            if (this.m_ErrorFromActiveCncDelegate != null)
            {
                this.m_ErrorFromActiveCncDelegate(CncNumber, numberOfError, ErrorTyp, ErrorIndex, ErrorNumber, ErrorLine, ErrorMessage);
            }
        }

        /// <summary>
        /// Forwards cnc, channel and set unchanged when this helper was created for ErrorOnCnc.
        /// </summary>
        public void ErrorOnCnc(short cnc, short channel, short set)
        {
            if (this.m_ErrorOnCncDelegate != null)
            {
                this.m_ErrorOnCncDelegate(cnc, channel, set);
            }
        }

        /// <summary>
        /// Forwards the status value only when this helper was created for ErrorOnOtherChannel.
        /// </summary>
        public void ErrorOnOtherChannel(short status)
        {
            if (this.m_ErrorOnOtherChannelDelegate != null)
            {
                this.m_ErrorOnOtherChannelDelegate(status);
            }
        }

        /// <summary>
        /// Forwards the status value only when this helper was created for the Exception event.
        /// </summary>
        public void Exception(short status)
        {
            if (this.m_ExceptionDelegate != null)
            {
                this.m_ExceptionDelegate(status);
            }
        }

        /// <summary>
        /// Like ErrorFromActiveCnc but with the extra ErrorTime object, also forwarded unconverted.
        /// </summary>
        public void ErrorFromActiveCnc2(short CncNumber, short numberOfError, object ErrorTyp, object ErrorIndex, object ErrorNumber, object ErrorLine, object ErrorMessage, object ErrorTime)
        {
            if (this.m_ErrorFromActiveCnc2Delegate != null)
            {
                this.m_ErrorFromActiveCnc2Delegate(CncNumber, numberOfError, ErrorTyp, ErrorIndex, ErrorNumber, ErrorLine, ErrorMessage, ErrorTime);
            }
        }
    }

    internal sealed partial class _IErrorHandlerEvents_EventProvider : _IErrorHandlerEvents_Event, IDisposable
    {
        /// <summary>
        /// Every advised helper of this provider, in subscription order. It is null before the
        /// first add and again after the last remove or Cleanup, which is why remove checks it for
        /// null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point for the event interface. Null means not set up, which makes the next
        /// add call Init.
        /// </summary>
        private UCO.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Set in the constructor and kept for the provider's lifetime, so Init can run again after
        /// the connection point has been dropped.
        /// </summary>
        private UCO.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Custom accessors replace the usual delegate field: each attached handler becomes its own
        /// COM advisory with its own cookie.
        /// </summary>
        public event _IErrorHandlerEvents_ErrorFromActiveCncEventHandler ErrorFromActiveCnc
        {
            add
            {
                // lock(this) serialises add, remove and Cleanup on one provider, so Init runs once
                // per setup and the list and connection point change together.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        // Lazy setup: the connection point is looked up only for the first
                        // handler, or again after every handler was removed.
                        this.Init();
                    }
                    _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise registers the helper with the COM object and returns the cookie. If
                    // it throws, the helper is never added to the list.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // The delegate is stored only after Advise, so a callback arriving in between
                    // finds it null and is dropped.
                    helper.m_ErrorFromActiveCncDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    // Removing when nothing was ever added, or after everything was removed, finds
                    // a null list and does nothing.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // count is taken before any removal. The loop leaves with break right
                        // after removing, so it never indexes past the shrunk list.
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _IErrorHandlerEvents_SinkHelper helper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Delegate.Equals matches target and method, so the same handler
                                // that was added must be passed. If it was added twice, each
                                // remove drops only the first matching helper. Helpers made for
                                // other events have this field null and are skipped.
                                if ((helper.m_ErrorFromActiveCncDelegate != null) && helper.m_ErrorFromActiveCncDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    // Unadvise with the stored cookie stops the COM server calling
                                    // this helper.
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // count is the size before removal, so count <= 1 means the
                                    // helper just removed was the last one. Example: one
                                    // ErrorOnCnc and one Exception handler give count 2, so
                                    // removing either keeps the connection point; removing the
                                    // other then sees count 1 and releases it.
                                    if (count <= 1)
                                    {
                                        // ReleaseComObject is called only when the connection
                                        // point is a runtime-callable wrapper; it decrements that
                                        // wrapper's reference count.
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        // Clearing both fields sends the next add through Init,
                                        // which builds a fresh list.
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                // With no match the list stays unchanged, so removing a handler
                                // that was never added is silently ignored.
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as ErrorFromActiveCnc: one helper and one cookie per ErrorOnCnc handler.
        /// </summary>
        public event _IErrorHandlerEvents_ErrorOnCncEventHandler ErrorOnCnc
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        // Runs when no connection point is held, including after every handler of
                        // every event was removed.
                        this.Init();
                    }
                    _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The cookie from Advise is needed later for Unadvise; without it the advisory
                    // could not be ended.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only this field is set, so this helper ignores callbacks for the other four
                    // events.
                    helper.m_ErrorOnCncDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    // A null list means no setup has happened, so there is nothing to remove.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _IErrorHandlerEvents_SinkHelper helper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Matches the first helper whose ErrorOnCnc delegate equals the
                                // handler; helpers for other events have this field null.
                                if ((helper.m_ErrorOnCncDelegate != null) && helper.m_ErrorOnCncDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // The last advisory is gone, so the connection point is
                                    // released and cleared.
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same per-handler advisory pattern for ErrorOnOtherChannel.
        /// </summary>
        public event _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler ErrorOnOtherChannel
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise runs under the lock before the helper joins the list; the helper is
                    // only tracked once it has a cookie.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // This helper forwards only ErrorOnOtherChannel; for its other callbacks the
                    // fields stay null.
                    helper.m_ErrorOnOtherChannelDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _IErrorHandlerEvents_SinkHelper helper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // First match wins, in subscription order; later duplicates of the
                                // same handler stay advised.
                                if ((helper.m_ErrorOnOtherChannelDelegate != null) && helper.m_ErrorOnOtherChannelDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Taken only when the list held exactly this one helper before
                                    // RemoveAt.
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same per-handler advisory pattern for the Exception event.
        /// </summary>
        public event _IErrorHandlerEvents_ExceptionEventHandler Exception
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Stored after Advise, so a callback in between is ignored by the null check
                    // in the helper.
                    helper.m_ExceptionDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _IErrorHandlerEvents_SinkHelper helper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Compares only the Exception delegate field; a handler attached
                                // to another event with the same method is not touched.
                                if ((helper.m_ExceptionDelegate != null) && helper.m_ExceptionDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Releases the connection point once no helpers remain,
                                    // whatever events they served.
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same per-handler advisory pattern for ErrorFromActiveCnc2.
        /// </summary>
        public event _IErrorHandlerEvents_ErrorFromActiveCnc2EventHandler ErrorFromActiveCnc2
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IErrorHandlerEvents_SinkHelper helper = new _IErrorHandlerEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the ErrorFromActiveCnc2 field is set, so this helper forwards the
                    // eight-argument callback and nothing else.
                    helper.m_ErrorFromActiveCnc2Delegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _IErrorHandlerEvents_SinkHelper helper = (_IErrorHandlerEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Handlers of ErrorFromActiveCnc and ErrorFromActiveCnc2 sit in
                                // separate fields, so removing one kind never removes the other.
                                if ((helper.m_ErrorFromActiveCnc2Delegate != null) && helper.m_ErrorFromActiveCnc2Delegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // count is the pre-removal size, so the connection point is
                                    // released only when this was the sole remaining helper.
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Casting to IConnectionPointContainer throws InvalidCastException here if the object does
        /// not support connection points, rather than at the first add.
        /// </summary>
        public _IErrorHandlerEvents_EventProvider(object ConnectionPointContainer_In)
        {
            this.m_ConnectionPointContainer = (UCO.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In;
        }

        /// <summary>
        /// Called only from an add accessor, under the lock, while m_ConnectionPoint is null.
        /// FindConnectionPoint asks the container for the connection point of the interface whose
        /// IID is built below. If that call throws, both fields keep their previous values.
        /// </summary>
        private void Init()
        {
            UCO.ComTypes.IConnectionPoint ppCP = null;
            // The Guid(byte[]) constructor needs exactly 16 bytes; this IID picks the outgoing
            // interface this provider serves.
            Guid id = new Guid(new byte[] { 
                0xae, 0xf7, 0x4c, 0xcf, 20, 0x7d, 0xc3, 0x49, 0xb1, 140, 
                0x38, 0x68, 0xc7, 0x26, 0x2c, 200
             });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref id, out ppCP);
            this.m_ConnectionPoint = ppCP;
            // Each Init starts a new empty list, matching the freshly obtained connection point.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Unadvises every helper still listed, then releases and clears the connection point. It
        /// does not match any delegate, and it returns at once when no connection point is held, so
        /// a second call does nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (_IErrorHandlerEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Ends all advisories at once; GC.SuppressFinalize tells the runtime no finalizer needs to
        /// run for this object.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Coclass for the history component with one dispatch method, Init, at DispId 1; unlike
    /// ErrorHandlerClass it declares no source interface or events.
    /// </summary>
    [Guid("AD808C1E-66BC-4DE4-80D6-101B395D51CA")]
    [TypeLibType((short) 2)]
    [ComImport]
    [ClassInterface((short) 0)]
    public class HistoryClass : IHistory, History
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Init();
    }

    /// <summary>
    /// Callback object for the look-history events, with the same scheme: one helper per
    /// subscription, exactly one delegate set, and calls with no delegate set ignored.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _ILookHistoryEvents_SinkHelper : _ILookHistoryEvents
    {
        /// <summary>
        /// Advise cookie, kept for Unadvise when the handler is removed or the provider is cleaned
        /// up.
        /// </summary>
        public int m_dwCookie;
        public _ILookHistoryEvents_EndOfHisEventHandler m_EndOfHisDelegate;
        public _ILookHistoryEvents_HisLineEventHandler m_HisLineDelegate;
        public _ILookHistoryEvents_HisLineNumberEventHandler m_HisLineNumberDelegate;

        internal _ILookHistoryEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_HisLineDelegate = null;
            this.m_EndOfHisDelegate = null;
            this.m_HisLineNumberDelegate = null;
        }

        /// <summary>
        /// Forwards the string argument as received when this helper was created for EndOfHis.
        /// </summary>
        public void EndOfHis(string Date)
        {
            if (this.m_EndOfHisDelegate != null)
            {
                this.m_EndOfHisDelegate(Date);
            }
        }

        /// <summary>
        /// Forwards all eight values of one history line unchanged when this helper was created for
        /// HisLine.
        /// </summary>
        public void HisLine(string Time, short cnc, short Component, string Type, int ErrorNumber, string Line, short status, short LineNumber)
        {
            if (this.m_HisLineDelegate != null)
            {
                this.m_HisLineDelegate(Time, cnc, Component, Type, ErrorNumber, Line, status, LineNumber);
            }
        }

        /// <summary>
        /// Forwards the line-number value only when this helper was created for HisLineNumber.
        /// </summary>
        public void HisLineNumber(int LineNumber)
        {
            if (this.m_HisLineNumberDelegate != null)
            {
                this.m_HisLineNumberDelegate(LineNumber);
            }
        }
    }

    internal sealed partial class _ILookHistoryEvents_EventProvider : _ILookHistoryEvents_Event, IDisposable
    {
        /// <summary>
        /// Advised helpers, null before the first add and after the last remove or Cleanup.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add, and again once every handler has been removed.
        /// </summary>
        private UCO.ComTypes.IConnectionPoint m_ConnectionPoint;
        private UCO.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Each EndOfHis handler gets its own helper and its own advisory on the connection point.
        /// </summary>
        public event _ILookHistoryEvents_EndOfHisEventHandler EndOfHis
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _ILookHistoryEvents_SinkHelper helper = new _ILookHistoryEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise returns the cookie; if it throws, no helper is listed and the handler
                    // is not attached.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_EndOfHisDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _ILookHistoryEvents_SinkHelper helper = (_ILookHistoryEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Matches the first helper holding an equal EndOfHis delegate;
                                // other helpers have this field null.
                                if ((helper.m_EndOfHisDelegate != null) && helper.m_EndOfHisDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Pre-removal count of 1 means the list is now empty, so the
                                    // connection point is released.
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same per-handler advisory pattern for HisLine.
        /// </summary>
        public event _ILookHistoryEvents_HisLineEventHandler HisLine
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _ILookHistoryEvents_SinkHelper helper = new _ILookHistoryEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the HisLine field is set, so this helper ignores EndOfHis and
                    // HisLineNumber callbacks.
                    helper.m_HisLineDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _ILookHistoryEvents_SinkHelper helper = (_ILookHistoryEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // A HisLine handler that was never added matches nothing, and the
                                // list stays unchanged.
                                if ((helper.m_HisLineDelegate != null) && helper.m_HisLineDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same per-handler advisory pattern for HisLineNumber.
        /// </summary>
        public event _ILookHistoryEvents_HisLineNumberEventHandler HisLineNumber
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _ILookHistoryEvents_SinkHelper helper = new _ILookHistoryEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only the HisLineNumber field is set on this helper.
                    helper.m_HisLineNumberDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _ILookHistoryEvents_SinkHelper helper = (_ILookHistoryEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                if ((helper.m_HisLineNumberDelegate != null) && helper.m_HisLineNumberDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Release happens only when this helper was the last one of
                                    // any kind in the list.
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The cast to IConnectionPointContainer fails here if the object does not support
        /// connection points.
        /// </summary>
        public _ILookHistoryEvents_EventProvider(object ConnectionPointContainer_In)
        {
            this.m_ConnectionPointContainer = (UCO.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In;
        }

        /// <summary>
        /// Looks up the history event connection point by the IID below and starts an empty helper
        /// list; called only under the lock when no connection point is held.
        /// </summary>
        private void Init()
        {
            UCO.ComTypes.IConnectionPoint ppCP = null;
            Guid id = new Guid(new byte[] { 
                0xb3, 0xed, 0xa3, 9, 0xfe, 0x31, 0x61, 0x49, 0xa4, 0xc9, 
                8, 60, 0xd6, 0xc0, 0x8d, 0x5c
             });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref id, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Unadvises all listed helpers, then releases and clears the connection point; it returns
        /// at once when none is held.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (_ILookHistoryEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Ends every history advisory; GC.SuppressFinalize tells the runtime no finalizer needs to
        /// run for this object.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sink type for the message-manager events; it declares only a cookie field and no delegate
    /// fields or callback methods.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IPcMessageManagerEvents_SinkHelper : _IPcMessageManagerEvents
    {
        public int m_dwCookie;

        internal _IPcMessageManagerEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }

    internal sealed partial class _IPcMessageManagerEvents_EventProvider : _IPcMessageManagerEvents_Event, IDisposable
    {
        /// <summary>
        /// Helper list, null until Init runs and again after Cleanup.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private UCO.ComTypes.IConnectionPoint m_ConnectionPoint;
        private UCO.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Stores the object as a connection-point container; the cast throws InvalidCastException
        /// if the object does not implement it.
        /// </summary>
        public _IPcMessageManagerEvents_EventProvider(object ConnectionPointContainer_In)
        {
            this.m_ConnectionPointContainer = (UCO.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In;
        }

        /// <summary>
        /// Looks up the connection point for the IID below and creates an empty helper list.
        /// </summary>
        private void Init()
        {
            UCO.ComTypes.IConnectionPoint ppCP = null;
            Guid id = new Guid(new byte[] { 
                80, 0xc7, 130, 10, 0xd5, 0x6f, 0x51, 0x4f, 0x9b, 0xb5, 
                0, 200, 0x48, 0x72, 0xc4, 0x58
             });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref id, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Returns at once while m_ConnectionPoint is null; otherwise unadvises every listed helper
        /// and releases the connection point.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (_IPcMessageManagerEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Runs Cleanup and tells the runtime no finalizer needs to run for this object.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Dispatch interface for the configuration component; TypeLibType 4160 combines the
    /// FDispatchable and FDual flags, and its two methods use DispIds 9 and 10.
    /// </summary>
    [TypeLibType((short) 4160), Guid("879424BD-C6B1-499E-A844-930994C88DA1"), ComImport]
    public interface IConfig
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        void IniChange();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        void Init();
    }

    /// <summary>
    /// Coclass for the configuration component. It implements IConfig and names _IConfigEvents as
    /// its outgoing interface, ending the list with two null characters.
    /// </summary>
    [ComSourceInterfaces("FXLog._IConfigEvents\0\0"), ComImport, ClassInterface((short) 0), TypeLibType((short) 2), Guid("106C3D55-2D0B-4278-B02C-03D2739DA39B")]
    public class ConfigClass : IConfig, Config, _IConfigEvents_Event
    {
        /// <summary>
        /// Dispatched by the runtime to the COM object under DispId 9, the same number IConfig
        /// declares.
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void IniChange();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        public virtual extern void Init();
        /// <summary>
        /// The extern ReadComplete event has no managed body; subscriptions go through the
        /// runtime's COM event support for _IConfigEvents.
        /// </summary>
        public virtual extern event _IConfigEvents_ReadCompleteEventHandler ReadComplete;
    }

    /// <summary>
    /// Callback object for the configuration events: one instance per ReadComplete subscription,
    /// each holding its own cookie.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IConfigEvents_SinkHelper : _IConfigEvents
    {
        public int m_dwCookie;
        public _IConfigEvents_ReadCompleteEventHandler m_ReadCompleteDelegate;

        internal _IConfigEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ReadCompleteDelegate = null;
        }

        /// <summary>
        /// Takes no arguments and invokes the stored delegate only when one was set after Advise.
        /// </summary>
        public void ReadComplete()
        {
            if (this.m_ReadCompleteDelegate != null)
            {
                this.m_ReadCompleteDelegate();
            }
        }
    }

    internal sealed partial class _IConfigEvents_EventProvider : _IConfigEvents_Event, IDisposable
    {
        /// <summary>
        /// Advised helpers, null before the first add and after the last remove or Cleanup.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private UCO.ComTypes.IConnectionPoint m_ConnectionPoint;
        private UCO.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Each ReadComplete handler becomes its own advisory, so the COM server calls every
        /// attached helper once per event.
        /// </summary>
        public event _IConfigEvents_ReadCompleteEventHandler ReadComplete
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IConfigEvents_SinkHelper helper = new _IConfigEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise returns the cookie that remove and Cleanup later hand to Unadvise.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ReadCompleteDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            do
                            {
                                _IConfigEvents_SinkHelper helper = (_IConfigEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Delegate.Equals finds the first helper holding this handler; a
                                // handler added twice needs two removes.
                                if ((helper.m_ReadCompleteDelegate != null) && helper.m_ReadCompleteDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Pre-removal count of 1 means the list is now empty, so the
                                    // connection point is released and the next add runs Init
                                    // again.
                                    if (count <= 1)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index++;
                            }
                            while (index < count);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The cast to IConnectionPointContainer throws here if the object does not support
        /// connection points.
        /// </summary>
        public _IConfigEvents_EventProvider(object ConnectionPointContainer_In)
        {
            this.m_ConnectionPointContainer = (UCO.ComTypes.IConnectionPointContainer) ConnectionPointContainer_In;
        }

        /// <summary>
        /// Looks up the configuration event connection point by the IID below and starts an empty
        /// helper list; called only under the lock when no connection point is held.
        /// </summary>
        private void Init()
        {
            UCO.ComTypes.IConnectionPoint ppCP = null;
            Guid id = new Guid(new byte[] { 
                0x2d, 0x4a, 200, 0x30, 0x5c, 140, 90, 0x48, 0x8d, 150, 
                0xe1, 0xa5, 0x56, 0xc5, 110, 8
             });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref id, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Unadvises every listed ReadComplete helper, then releases and clears the connection
        /// point; it does nothing when none is held.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (_IConfigEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Ends all configuration advisories; GC.SuppressFinalize tells the runtime no finalizer
        /// needs to run for this object.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
