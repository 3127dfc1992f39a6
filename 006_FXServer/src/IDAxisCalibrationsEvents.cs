/*
 * Declares a dispatch-only COM interface whose six methods report the results of reading, writing
 * and clearing axis and inter-axis calibrations. Every method carries an lHandle and an int
 * errorCode, and the two read methods also pass four array arguments.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	/// <summary>
	/// InterfaceIsIDispatch means each call arrives through IDispatch::Invoke and is matched by
	/// DispId, not by declaration order, so every DispId must stay as declared.
	/// </summary>
	[ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("2250B5B5-27B0-409B-9242-D3BB3A3A6DC2"), TypeLibType(4096)]
	public interface IDAxisCalibrationsEvents
	{
		/// <summary>
		/// Each array parameter is marshalled as a VARIANT and surfaces as object, so a handler has
		/// to cast it. A VARIANT holding a SAFEARRAY arrives as a managed array.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
		void AxisCalibrationsRead([In] int lHandle, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayAxis, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayPosition, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayPositiveDir, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayNegativeDir, [In] int errorCode);

		/// <summary>
		/// Same shape as AxisCalibrationsRead, except that vtArrayMasterAxis and vtArrayCorrection
		/// take the places of the two direction arrays.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
		void InterAxisCalibrationsRead([In] int lHandle, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayAxis, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayMasterAxis, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayPosition, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayCorrection, [In] int errorCode);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
		void AxisCalibrationsWritten([In] int lHandle, [In] int errorCode);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
		void InterAxisCalibrationsWritten([In] int lHandle, [In] int errorCode);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
		void AxisCalibrationsClear([In] int lHandle, [In] int errorCode);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
		void InterAxisCalibrationsClear([In] int lHandle, [In] int errorCode);
	}
}
