/*
 * Declares a dual COM interface bound by GUID, where FireAll precedes Close; vtable slots follow
 * this declaration order, so swapping them would call the other native method.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("1856DFD1-543D-43BB-954E-207762A3A3DA")]
	[TypeLibType(4288)]
	public interface IDReadSolicitedInput
	{
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		short Init([In] int groupManagerHandle);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void FireAll();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(5)]
		void Close();
	}

}
