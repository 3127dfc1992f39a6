/*
 * Declares a dispatch-only COM event interface with one ValueChanged callback taking an int, plus
 * a delegate of the same signature that ComVisible(false) keeps hidden from COM.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDReadTestExectimeEvents_ValueChangedEventHandler([In] int time);

	[ComImport]
	[Guid("78374E2F-AC8C-49ED-B119-DA5E39F8CDBA")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(4096)]
	public interface IDReadTestExectimeEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void ValueChanged([In] int time);
	}

}
