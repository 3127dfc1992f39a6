/*
 * Pairs a dispatch-only COM event interface with a delegate of the same two short parameters;
 * ComVisible(false) keeps the delegate out of COM, and the interface callback is reached by
 * dispatch id 1.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDReadSolicitedInputEvents_ValueChangedEventHandler([In] short Solicited, [In] short NcMode);

	[ComImport]
	[TypeLibType(4096)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("E3BD7C80-43A0-49EE-A7DE-2D22F080BA98")]
	public interface IDReadSolicitedInputEvents
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(1)]
		void ValueChanged([In] short Solicited, [In] short NcMode);
	}

}
