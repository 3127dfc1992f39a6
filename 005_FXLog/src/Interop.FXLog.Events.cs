/*
 * Declares the managed faces of the FXLog COM server that raise events. Four creatable interfaces,
 * marked with CoClass, join a method interface with an event interface, so one reference both
 * calls the server and subscribes to it. History is the exception and joins no event interface.
 * Each event interface is tied by ComEventInterface to a dispatch source interface and to a
 * provider type, which hooks managed handlers to the server's outgoing calls. The delegates copy
 * the source methods' parameters, so a handler receives exactly what the server sends.
 */
namespace FXLog
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because of CoClass, writing new Config() in C# creates a ConfigClass, and the result exposes
    /// both the IConfig methods and the ReadComplete event.
    /// </summary>
    [ComImport, Guid("879424BD-C6B1-499E-A844-930994C88DA1"), CoClass(typeof(ConfigClass))]
    public interface Config : IConfig, _IConfigEvents_Event
    {
    }

    /// <summary>
    /// The Guid here is the same as the one on IErrorHandler, so casting to ErrorHandler or to
    /// IErrorHandler asks the object for the same interface.
    /// </summary>
    [ComImport, Guid("1AD0DF5E-01A5-479A-89EF-6FCCB07FE452"), CoClass(typeof(ErrorHandlerClass))]
    public interface ErrorHandler : IErrorHandler, _IErrorHandlerEvents_Event
    {
    }

    /// <summary>
    /// No event interface is joined here, so a History reference offers the IHistory methods and no
    /// events to subscribe to.
    /// </summary>
    [ComImport, Guid("0EC58831-78CE-4C57-A172-801862693182"), CoClass(typeof(HistoryClass))]
    public interface History : IHistory
    {
    }

    [ComImport, Guid("3B922070-D5DF-46F3-8D3D-E00623633421"), CoClass(typeof(LookHistoryClass))]
    public interface LookHistory : ILookHistory, _ILookHistoryEvents_Event
    {
    }

    /// <summary>
    /// The event interface joined here declares no events, so nothing can be subscribed through a
    /// PcMessageManager reference.
    /// </summary>
    [ComImport, Guid("FBAA46A9-3DF5-413C-ABED-009A1A3FE076"), CoClass(typeof(PcMessageManagerClass))]
    public interface PcMessageManager : IPcMessageManager, _IPcMessageManagerEvents_Event
    {
    }

    /// <summary>
    /// The provider type named here connects a sink for _IConfigEvents to the server and forwards
    /// its calls to the managed handlers. FHidden keeps the interface out of type-library browsers.
    /// </summary>
    [ComEventInterface(typeof(_IConfigEvents), typeof(_IConfigEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _IConfigEvents_Event
    {
        /// <summary>
        /// The handler takes no arguments, so a subscriber learns only that the read has finished,
        /// not what was read.
        /// </summary>
        event _IConfigEvents_ReadCompleteEventHandler ReadComplete;
    }

    [ComEventInterface(typeof(_IErrorHandlerEvents), typeof(_IErrorHandlerEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _IErrorHandlerEvents_Event
    {
        /// <summary>
        /// ErrorFromActiveCnc2 carries the same seven arguments as this event and adds ErrorTime
        /// after them.
        /// </summary>
        event _IErrorHandlerEvents_ErrorFromActiveCncEventHandler ErrorFromActiveCnc;
        event _IErrorHandlerEvents_ErrorOnCncEventHandler ErrorOnCnc;
        event _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler ErrorOnOtherChannel;
        event _IErrorHandlerEvents_ExceptionEventHandler Exception;
        event _IErrorHandlerEvents_ErrorFromActiveCnc2EventHandler ErrorFromActiveCnc2;
    }

    [ComEventInterface(typeof(_ILookHistoryEvents), typeof(_ILookHistoryEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _ILookHistoryEvents_Event
    {
        event _ILookHistoryEvents_HisLineEventHandler HisLine;
        event _ILookHistoryEvents_EndOfHisEventHandler EndOfHis;
        event _ILookHistoryEvents_HisLineNumberEventHandler HisLineNumber;
    }

    /// <summary>
    /// Its provider type is still named, although the interface has no events to forward.
    /// </summary>
    [ComEventInterface(typeof(_IPcMessageManagerEvents), typeof(_IPcMessageManagerEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _IPcMessageManagerEvents_Event
    {
    }

    /// <summary>
    /// The server calls these sink methods through IDispatch by DispIds 1 to 5, so a sink must keep
    /// those numbers for each event to reach the matching handler.
    /// </summary>
    [ComImport, Guid("CF4CF7AE-7D14-49C3-B18C-3868C7262CC8"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IErrorHandlerEvents
    {
        /// <summary>
        /// The last five arguments are VARIANTs, which is what UnmanagedType.Struct means for an
        /// object parameter, so a handler gets boxed values and must check their runtime types
        /// before using them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(1)]
        void ErrorFromActiveCnc([In] short CncNumber, [In] short numberOfError, [In, MarshalAs(UnmanagedType.Struct)] object ErrorTyp, [In, MarshalAs(UnmanagedType.Struct)] object ErrorIndex, [In, MarshalAs(UnmanagedType.Struct)] object ErrorNumber, [In, MarshalAs(UnmanagedType.Struct)] object ErrorLine, [In, MarshalAs(UnmanagedType.Struct)] object ErrorMessage);
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(2)]
        void ErrorOnCnc([In] short cnc, [In] short channel, [In] short set);
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(3)]
        void ErrorOnOtherChannel([In] short status);
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(4)]
        void Exception([In] short status);
        /// <summary>
        /// DispId 5 adds ErrorTime as one more VARIANT after the same seven arguments as DispId 1.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(5)]
        void ErrorFromActiveCnc2([In] short CncNumber, [In] short numberOfError, [In, MarshalAs(UnmanagedType.Struct)] object ErrorTyp, [In, MarshalAs(UnmanagedType.Struct)] object ErrorIndex, [In, MarshalAs(UnmanagedType.Struct)] object ErrorNumber, [In, MarshalAs(UnmanagedType.Struct)] object ErrorLine, [In, MarshalAs(UnmanagedType.Struct)] object ErrorMessage, [In, MarshalAs(UnmanagedType.Struct)] object ErrorTime);
    }

    /// <summary>
    /// With no members, this source interface never calls a sink.
    /// </summary>
    [ComImport, Guid("0A82C750-6FD5-4F51-9BB5-00C84872C458"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IPcMessageManagerEvents
    {
    }

    /// <summary>
    /// These parameters carry no MarshalAs, so the handler receives the values as the sink
    /// interface has already converted them.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IErrorHandlerEvents_ErrorFromActiveCncEventHandler([In] short CncNumber, [In] short numberOfError, [In] object ErrorTyp, [In] object ErrorIndex, [In] object ErrorNumber, [In] object ErrorLine, [In] object ErrorMessage);

    [ComVisible(false)]
    public delegate void _IErrorHandlerEvents_ErrorFromActiveCnc2EventHandler([In] short CncNumber, [In] short numberOfError, [In] object ErrorTyp, [In] object ErrorIndex, [In] object ErrorNumber, [In] object ErrorLine, [In] object ErrorMessage, [In] object ErrorTime);

    /// <summary>
    /// The three text fields arrive as strings converted from BStr, and the error number is the
    /// only 32-bit integer among the arguments.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ILookHistoryEvents_HisLineEventHandler([In] string Time, [In] short cnc, [In] short Component, [In] string Type, [In] int ErrorNumber, [In] string Line, [In] short status, [In] short LineNumber);

    [ComVisible(false)]
    public delegate void _ILookHistoryEvents_EndOfHisEventHandler([In] string Date);
}
