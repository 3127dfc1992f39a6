/*
 * Maps a COM interface, identified by its GUID, onto Init, Close and FireAll; as a dual interface
 * its vtable follows declaration order, so reordering members would call the wrong native entry.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[TypeLibType(4288)]
	[Guid("81F1A2FA-532C-449F-949E-D660C36600A8")]
	public interface IDReadOperatorMessage
	{
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		short Init([In] int groupManagerHandle);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void Close();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(5)]
		void FireAll();
	}

}
