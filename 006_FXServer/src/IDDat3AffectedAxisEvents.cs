/*
 * Declares a dispatch-only COM interface with two notifications. ValueChanged carries the affected
 * axis, and Written carries a short error code.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	[ComImport, Guid("E6CA8E5A-A3C7-4C6A-A5D9-DD9394E44E17"), TypeLibType(4096), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface IDDat3AffectedAxisEvents
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
		void ValueChanged([In] short affectedAxis);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
		void Written([In] short errorCode);
	}
}
