/*
 * Maps a COM interface, identified by GUID, onto Init, Close and FireAll; without an InterfaceType
 * attribute it is dual, so the vtable follows declaration order and reordering breaks calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("34DEEE82-1A02-458F-8B8F-C5FE22077E16")]
	[TypeLibType(4288)]
	public interface IDReadSystemBootMessage
	{
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		short Init([In] int groupManagerHandle);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void Close();

		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void FireAll();
	}

}
