/*
 * Declares the COM interop types for the APLog component, so managed code can create its objects
 * and call them by interface IID and DispId. IErrorHandler, IHistory, ILookHistory and
 * IPcMessageManager carry the outgoing calls. LookHistoryClass and PcMessageManagerClass are the
 * creatable classes that implement them and expose events. The underscore interfaces describe the
 * callbacks the COM side raises back into a sink. Every member has no managed body, so the runtime
 * marshals each call across the COM boundary.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace APLog
{
	/// <summary>
	/// A dual interface can be called both through its vtable and late-bound through IDispatch by
	/// DispId. Both the Guid and the method order must match the registered interface, or
	/// QueryInterface and calls will fail.
	/// </summary>
	[Guid("d4f6cece-456f-4a99-8a2d-850ac208ff81")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface IErrorHandler
	{
		/// <summary>
		/// InternalCall members with no body are routed by the runtime to the COM object. A C#
		/// short crosses the boundary as a 16-bit COM integer, so values outside -32768 to 32767
		/// cannot be passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void SetChannel([In] short CncNumber, [In] short channel);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void FireAll();
		/// <summary>
		/// DispIds 3 and 4 are not used here. Late-bound callers match members by these numbers, so
		/// existing DispIds must keep their values rather than being renumbered.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		void AcceptBootSysMessage([In] short cnc);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		void AcceptException([In] short cnc);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		void LockAllEvent([In] short value);
	}
	// End of interface APLog.IErrorHandler

	[Guid("b5ef287c-cabd-499f-af18-e785409e266c")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface IHistory
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void Init();
	}
	// End of interface APLog.IHistory

	[Guid("024ddb73-5199-4ffd-8ab2-58c365fbd591")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface ILookHistory
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void FireLine();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void Init();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		void FireFirstLine();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		short DayForwards();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		short DayBack();
		/// <summary>
		/// The returned BSTR is turned into a managed string by the marshaller, which also frees
		/// the native BSTR. The caller handles only the managed copy.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetHisPath();
		/// <summary>
		/// Marked In only, so the string is passed to the callee as a BSTR for the duration of the
		/// call and no changes come back.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		void SetHisFile([MarshalAs(UnmanagedType.BStr), In] string HisFile);
	}
	// End of interface APLog.ILookHistory

	[Guid("dcb19619-6487-44b7-8b6a-216ce933f928")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface IPcMessageManager
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void AddHMIMessage([In] int error, [In] short status);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void AddUserMessage([In] int error, [In] short status);
	}
	// End of interface APLog.IPcMessageManager

	[Guid("cb1a43f7-8cd3-4d9c-9829-9db0ad3b5622")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("APLog._ILookHistoryEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class LookHistoryClass : ILookHistory, LookHistory, _ILookHistoryEvents_Event
	{
		/// <summary>
		/// These extern virtual members repeat ILookHistory with the same DispIds. A call through
		/// the class or through the interface reaches the same COM method.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern void FireLine();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern void Init();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void FireFirstLine();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern short DayForwards();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		public virtual extern short DayBack();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetHisPath();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		public virtual extern void SetHisFile([MarshalAs(UnmanagedType.BStr), In] string HisFile);
		/// <summary>
		/// Adding a handler connects to the COM object's connection point for the source interface
		/// named in ComSourceInterfaces. That attribute's string lists interface names separated by
		/// null characters and ends with a double null.
		/// </summary>
		public virtual extern event _ILookHistoryEvents_HisLineEventHandler HisLine;
		public virtual extern event _ILookHistoryEvents_EndOfHisEventHandler EndOfHis;
	}

	/// <summary>
	/// FCanCreate lets `new` create the COM object from this Guid as the class ID. If that class is
	/// not registered, construction throws a COMException.
	/// </summary>
	[Guid("8cbf9b76-7e3a-486a-9c40-8fdf8c8077e6")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("APLog._IPcMessageManagerEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class PcMessageManagerClass : IPcMessageManager, PcMessageManager, _IPcMessageManagerEvents_Event
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern void AddHMIMessage([In] int error, [In] short status);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern void AddUserMessage([In] int error, [In] short status);
	}

	/// <summary>
	/// A dispatch-only interface, so the COM source reaches a sink's method through
	/// IDispatch::Invoke by DispId alone.
	/// </summary>
	[Guid("a1b339b5-5c8e-4b94-98cb-73ff961a798b")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComImport]
	public interface _IConfigEvents
	{
		/// <summary>
		/// PreserveSig stops the runtime from turning a failing HRESULT into a thrown exception for
		/// this call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		[DispId(1)]
		void ReadComplete();
	}
	// End of interface APLog._IConfigEvents

	[Guid("ec0d2068-e11b-4350-836a-20aa5093905c")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComImport]
	public interface _IErrorHandlerEvents
	{
		/// <summary>
		/// The object parameters are marshalled as VARIANTs. A handler gets whatever type the
		/// source put in each one and must check it before casting.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		[DispId(1)]
		void ErrorFromActiveCnc([In] short CncNumber, [In] short numberOfError, [In, MarshalAs(UnmanagedType.Struct)] object ErrorTyp, [In, MarshalAs(UnmanagedType.Struct)] object ErrorIndex, [In, MarshalAs(UnmanagedType.Struct)] object ErrorNumber, [In, MarshalAs(UnmanagedType.Struct)] object ErrorLine, [In, MarshalAs(UnmanagedType.Struct)] object ErrorMessage);
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		[DispId(2)]
		void ErrorOnCnc([In] short cnc, [In] short channel, [In] short set);
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		[DispId(3)]
		void ErrorOnOtherChannel([In] short status);
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		[DispId(4)]
		void Exception([In] short status);
	}
	// End of interface APLog._IErrorHandlerEvents

	// Delegate declaration _IErrorHandlerEvents_ErrorOnCncEventHandler
	[ComVisible(false)]
	public delegate void _IErrorHandlerEvents_ErrorOnCncEventHandler([In] short cnc, [In] short channel, [In] short set);
	// End of delegate _IErrorHandlerEvents_ErrorOnCncEventHandler

	// Delegate declaration _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler
	[ComVisible(false)]
	public delegate void _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler([In] short status);
	// End of delegate _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler

	// Delegate declaration _IErrorHandlerEvents_ExceptionEventHandler
	[ComVisible(false)]
	public delegate void _IErrorHandlerEvents_ExceptionEventHandler([In] short status);
	// End of delegate _IErrorHandlerEvents_ExceptionEventHandler

	// Delegate declaration _IConfigEvents_ReadCompleteEventHandler
	[ComVisible(false)]
	public delegate void _IConfigEvents_ReadCompleteEventHandler();
	// End of delegate _IConfigEvents_ReadCompleteEventHandler
}
