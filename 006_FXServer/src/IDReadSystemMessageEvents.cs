/*
 * Declares a dispatch-only COM event interface whose callback at dispatch id 1 takes a short and
 * text that the marshaler turns from a COM BSTR into a managed string.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("C97CCA43-E234-4AF6-8F54-E055D7DC8297")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(4096)]
	public interface IDReadSystemMessageEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void ValueChanged([In] short nMessageNumber, [In, MarshalAs(UnmanagedType.BStr)] string szText);
	}

}
