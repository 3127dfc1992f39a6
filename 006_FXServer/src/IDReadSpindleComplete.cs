/*
 * Exposes three native methods of a COM interface found by its GUID; as the interface is dual by
 * default, its vtable slots follow declaration order, so members keep their current sequence.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("81F22D36-4A7B-4714-B3E4-E75F78B9A575")]
	[TypeLibType(4288)]
	public interface IDReadSpindleComplete
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(3)]
		short Init([In] int groupManagerHandle);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void Close();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(5)]
		void FireAll();
	}

}
