/*
 * Binds three native methods of a COM interface, located by its GUID; the interface defaults to
 * dual, so declaration order sets vtable slots and must match the native layout.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("60DEEB70-FF59-476A-982D-27B0DCA3BB7E")]
	[TypeLibType(4288)]
	public interface IDReadProgramTree
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(3)]
		short Init([In] int groupManagerHandle);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(4)]
		void Close();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(5)]
		void FireAll();
	}
}
