/*
 * Declares a dual COM interface with Init, Close, FireAll and WriteAffectedAxis. WriteAffectedAxis
 * takes a short axis.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	[ComImport, Guid("38A8E8FC-29F0-47B8-96F1-92A863B92625"), TypeLibType(4288)]
	public interface IDDat3AffectedAxis
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		short Init([In] int groupManagerHandle);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		void Close();

		/// <summary>
		/// Unlike the short returned by Init, this method returns an int.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		int WriteAffectedAxis([In] short axis);

		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		void FireAll();
	}
}
