/*
 * Exposes an existing COM interface, found by its GUID, as three native calls; being dual by
 * default, its vtable slots follow declaration order, so these members must not be reordered.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("9FD89635-B3EB-4F08-A648-C2E688AF997F")]
	[TypeLibType(4288)]
	public interface IDReadOffsetOnBlock
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(5)]
		void Close();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(6)]
		void FireAll();

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		short Init([In] int groupManagerHandle);
	}

}
