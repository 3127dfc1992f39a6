/*
 * Declares the managed COM surface of the APLog components. Each coclass-facing interface joins a
 * method interface with an event interface, so code can create the object with new and subscribe
 * with +=. The ComEventInterface attributes tie each event interface to its dispatch source
 * interface and to the provider type that handles add and remove. The source interfaces list the
 * callbacks the server makes by DispId, and the delegates give those callbacks managed signatures.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace APLog
{
  [ComImport]
  [Guid("C8651773-EEF4-4D0A-B7D8-EB56D8F7F4E6")]
  [CoClass(typeof(ConfigClass))]
  public interface Config : IConfig, _IConfigEvents_Event
  {
  }
  /// <summary>
  /// This Guid equals IErrorHandler's, so the coclass interface and its default interface name the
  /// same COM interface.
  /// </summary>
  [ComImport]
  [Guid("d4f6cece-456f-4a99-8a2d-850ac208ff81")]
  [CoClass(typeof(ErrorHandlerClass))]
  public interface ErrorHandler : IErrorHandler, _IErrorHandlerEvents_Event
  {
  }
  /// <summary>
  /// History joins no event interface, so it offers Init alone and exposes no managed events.
  /// </summary>
  [ComImport]
  [Guid("b5ef287c-cabd-499f-af18-e785409e266c")]
  [CoClass(typeof(HistoryClass))]
  public interface History : IHistory
  {
  }
  [ComImport]
  [Guid("024ddb73-5199-4ffd-8ab2-58c365fbd591")]
  [CoClass(typeof(LookHistoryClass))]
  public interface LookHistory : ILookHistory, _ILookHistoryEvents_Event
  {
  }
  [ComImport]
  [Guid("dcb19619-6487-44b7-8b6a-216ce933f928")]
  [CoClass(typeof(PcMessageManagerClass))]
  public interface PcMessageManager : IPcMessageManager, _IPcMessageManagerEvents_Event
  {
  }
  [ComEventInterface(typeof(_IConfigEvents), typeof(_IConfigEvents_EventProvider))]
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ComVisible(false)]
  public interface _IConfigEvents_Event
  {
    event _IConfigEvents_ReadCompleteEventHandler ReadComplete;
  }
  [ComEventInterface(typeof(_IErrorHandlerEvents), typeof(_IErrorHandlerEvents_EventProvider))]
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ComVisible(false)]
  public interface _IErrorHandlerEvents_Event
  {
    event _IErrorHandlerEvents_ErrorFromActiveCncEventHandler ErrorFromActiveCnc;
    event _IErrorHandlerEvents_ErrorOnCncEventHandler ErrorOnCnc;
    event _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler ErrorOnOtherChannel;
    event _IErrorHandlerEvents_ExceptionEventHandler Exception;
  }
  [ComEventInterface(typeof(_ILookHistoryEvents), typeof(_ILookHistoryEvents_EventProvider))]
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ComVisible(false)]
  public interface _ILookHistoryEvents_Event
  {
    event _ILookHistoryEvents_HisLineEventHandler HisLine;
    event _ILookHistoryEvents_EndOfHisEventHandler EndOfHis;
  }
  /// <summary>
  /// No events are declared here, so nothing can be subscribed through PcMessageManager even though
  /// a source interface is named.
  /// </summary>
  [ComEventInterface(typeof(_IPcMessageManagerEvents), typeof(_IPcMessageManagerEvents_EventProvider))]
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  [ComVisible(false)]
  public interface _IPcMessageManagerEvents_Event
  {
  }
  [ComImport]
  [Guid("0A03A6F1-1532-4322-BABD-3DBB98E39A8B")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface _ILookHistoryEvents
  {
    /// <summary>
    /// These parameters match _ILookHistoryEvents_HisLineEventHandler one for one; change both
    /// together or callbacks no longer line up with the delegate.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
    [DispId(1)]
    void HisLine([In, MarshalAs(UnmanagedType.BStr)] string Time, [In] short cnc, [In] short Component, [In, MarshalAs(UnmanagedType.BStr)] string Type, [In] int ErrorNumber, [In, MarshalAs(UnmanagedType.BStr)] string Line, [In] short status);
    /// <summary>
    /// DispId 2 here is the number the server calls for this callback, separate from ILookHistory's
    /// own numbering.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
    [DispId(2)]
    void EndOfHis([In, MarshalAs(UnmanagedType.BStr)] string Date);
  }
  [ComImport]
  [Guid("3D60A886-6E56-4C2D-A253-D3C512C1D2FD")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface _IPcMessageManagerEvents
  {
  }
  /// <summary>
  /// The MarshalAs settings sit on _IErrorHandlerEvents, so this delegate only receives the already
  /// converted objects.
  /// </summary>
  [ComVisible(false)]
  public delegate void _IErrorHandlerEvents_ErrorFromActiveCncEventHandler([In] short CncNumber, [In] short numberOfError, [In] object ErrorTyp, [In] object ErrorIndex, [In] object ErrorNumber, [In] object ErrorLine, [In] object ErrorMessage);
  [ComVisible(false)]
  public delegate void _ILookHistoryEvents_HisLineEventHandler([In] string Time, [In] short cnc, [In] short Component, [In] string Type, [In] int ErrorNumber, [In] string Line, [In] short status);
  [ComVisible(false)]
  public delegate void _ILookHistoryEvents_EndOfHisEventHandler([In] string Date);
}
