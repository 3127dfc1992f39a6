/*
 * Declares a dispatch-only COM interface with three notifications. Two carry block text with
 * sequence, status and number values, and InterruptedBlock reports a program number, a line, a
 * block counter, a percentage and a block-length string for an lHandle.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	[ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(4096), Guid("BA1947AA-1640-4AE5-8721-6839202396B3")]
	public interface IDCurrentBlockEvents
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
		void ValuesChanged([In][MarshalAs(UnmanagedType.BStr)] string sText, [In] int lSequence, [In] int lStatus, [In] int lNumber);

		/// <summary>
		/// ValuesChanged2 appends an int lLineNumber to the arguments of ValuesChanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
		void ValuesChanged2([In][MarshalAs(UnmanagedType.BStr)] string sText, [In] int lSequence, [In] int lStatus, [In] int lNumber, [In] int lLineNumber);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
		void InterruptedBlock([In] int lHandle, [In] double prgNumber, [In] int lLineNumber, [In] int lBlockCounter, [In] double percent, [In][MarshalAs(UnmanagedType.BStr)] string strBlockLength);
	}
}
