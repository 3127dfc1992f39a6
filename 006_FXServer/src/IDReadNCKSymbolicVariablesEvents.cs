/*
 * Declares a dispatch-only COM event interface, bound by its GUID, whose one callback takes two
 * VARIANT arguments and a short; callers reach it through IDispatch by dispatch id, not by vtable
 * slot.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("DD8532DD-630C-400B-B01F-85C26CEA7631")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(4096)]
	public interface IDReadNCKSymbolicVariablesEvents
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(1)]
		void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues, [In] short errorCode);
	}
}
