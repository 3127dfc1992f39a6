/*
 * Declares a dispatch-only COM interface with three notifications about lines and status. Their
 * arguments are shorts, a BSTR string and an int.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace FXServer
{
	[ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("7AB83B68-4D1A-48EF-B36D-89917C91DFD8"), TypeLibType(4096)]
	public interface IDBlockAHeadEvents
	{
		/// <summary>
		/// szLine is marshalled from a BSTR to a managed string, and bError arrives as a short, not
		/// a bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
		void LineChanged([In] short nIndex, [In] short bError, [In][MarshalAs(UnmanagedType.BStr)] string szLine);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
		void StatusChanged([In] short nLineActive, [In] short nLineOnError);

		/// <summary>
		/// LineChanged2 repeats the arguments of LineChanged and appends an int lineNumber.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
		void LineChanged2([In] short nIndex, [In] short bError, [In][MarshalAs(UnmanagedType.BStr)] string szLine, [In] int lineNumber);
	}
}
