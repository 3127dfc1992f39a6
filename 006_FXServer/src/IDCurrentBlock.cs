/*
 * Declares a dual COM interface with Init, Close, FireAll and ReadOnceInterruptedBlock.
 * ReadOnceInterruptedBlock takes an lHandle and a group manager handle and returns a short.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	[ComImport, TypeLibType(4288), Guid("2F9C6D89-0498-479C-9B04-66BED5DC8673")]
	public interface IDCurrentBlock
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		short Init([In] int groupManagerHandle);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		void Close();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		void FireAll();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		short ReadOnceInterruptedBlock([In] int lHandle, [In] int groupManagerHandle);
	}
}
