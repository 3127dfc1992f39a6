/*
 * Wraps a COM interface, located by GUID, with three native methods at dispatch ids 5 to 7; the
 * interface is dual by default, so vtable slots also follow declaration order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("F6F8DFC5-2E30-407E-A141-CDC2C03B3754")]
	[TypeLibType(4288)]
	public interface IDReadTestExectime
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(5)]
		short Init([In] int groupManagerHandle);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void Close();

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void FireAll();
	}

}
