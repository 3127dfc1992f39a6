/*
 * Declares a dual COM interface around the CNC mode. Init takes a group manager handle,
 * WriteCncMode and WriteCncMode2 pass a mode with an independent-group flag, and ReadOnce asks for
 * one read.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	[ComImport, Guid("80BBC2EA-CC4A-42DE-B276-786A354AC092"), TypeLibType(4288)]
	public interface IDCncMode
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		void Close();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		void FireAll();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		short Init([In] int groupManagerHandle);

		/// <summary>
		/// WriteCncMode returns nothing, while WriteCncMode2 adds a leading lHandle and returns a
		/// short.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
		void WriteCncMode([In] int groupManagerHandle, [In] short mode, [In] short bIndependentGroup);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
		short WriteCncMode2([In] int lHandle, [In] int groupManagerHandle, [In] short mode, [In] short bIndependentGroup);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
		short ReadOnce([In] int lHandle, [In] int groupManagerHandle);
	}
}
