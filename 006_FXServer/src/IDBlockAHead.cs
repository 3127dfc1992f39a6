/*
 * Declares a dual COM interface with Init, FireAll and Close. Init takes a group manager handle
 * and returns a short.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	/// <summary>
	/// The declaration order fixes the vtable layout, so the methods must not be reordered.
	/// </summary>
	[ComImport, Guid("E89610C9-2EB4-4794-B32C-C22D9E9ECE0E"), TypeLibType(4288)]
	public interface IDBlockAHead
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		short Init([In] int groupManagerHandle);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		void FireAll();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
		void Close();
	}
}
