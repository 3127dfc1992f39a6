/*
 * Wraps an existing COM interface, bound by GUID, with three native methods; since no
 * InterfaceType is given it is dual, and the vtable slot of each method follows declaration order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("8EED54DE-BAE2-4DCB-B465-93665EDB45CC")]
	[TypeLibType(4288)]
	public interface IDReadPhysicalAxes
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		[DispId(3)]
		short Init([In] int groupManagerHandle);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void Close();

		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void FireAll();
	}
}
