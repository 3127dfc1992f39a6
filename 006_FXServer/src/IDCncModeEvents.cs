/*
 * Declares a dispatch-only COM interface with four CNC mode notifications: a value change, two
 * write results and a single-read result. The ReadOnce and numbered variants also carry an
 * lHandle.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	[ComImport, Guid("B502624A-45C9-4824-9E7B-9028D56A5B45"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(4096)]
	public interface IDCncModeEvents
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
		void ValueChanged([In] short mode, [In] short preselected);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
		void CncModeWritten([In] short errorCode);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
		void ReadOnceValue([In] int lHandle, [In] short mode, [In] short preselected);

		/// <summary>
		/// CncModeWritten2 is CncModeWritten with a leading lHandle, the same pairing as
		/// WriteCncMode and WriteCncMode2.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
		void CncModeWritten2([In] int lHandle, [In] short errorCode);
	}
}
