/*
 * Declares the single event of the Interpo component and its delegate. ValuesChanged delivers its
 * data as a VARIANT, so the handler receives a plain object and must test its runtime type before
 * using it.
 */
using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
	/// <summary>
	/// Interface defintion for Interface IDInterpoEvents
	/// </summary>
	[ComImport]
	[Guid("8EC16B45-AD51-4070-A42D-7E54FA85AB44")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDInterpoEvents
	{
	  [DispId(1)]
	  void ValuesChanged([MarshalAs(UnmanagedType.Struct)] object vtValues);
	}

	[ComVisible(false)]
	public delegate void IDInterpoEvents_ValuesChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtValues);
}
