/*
 * Declares a COM interface for travel-limit reads. Init takes a group manager handle, and every
 * read method returns a short.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	/// <summary>
	/// Without an InterfaceType attribute this interface defaults to dual, so the order of the
	/// methods below fixes the vtable layout, and reordering them would misroute calls.
	/// </summary>
	[ComImport, Guid("8434E159-6A07-4FC4-9F5D-ABC6D21D4771"), TypeLibType(4288)]
	public interface IDAxisTravelLimits
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		void Close();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		void FireAll();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		short Init([In] int groupManagerHandle);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		short ReadStaticTravelLimits();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
		short ReadDynTravelLimits();

		/// <summary>
		/// ReadStaticTravelLimits2 and ReadOnceDynTravelLimits add an lHandle and a short type to
		/// the parameterless reads.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
		short ReadStaticTravelLimits2([In] int lHandle, [In] short type);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
		short ReadOnceDynTravelLimits([In] int lHandle, [In] short type);
	}
}
