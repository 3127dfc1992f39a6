/*
 * Handler delegate matching InterruptedBlock. prgNumber and percent are doubles, and
 * strBlockLength arrives as a BSTR string.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDCurrentBlockEvents_InterruptedBlockEventHandler([In] int lHandle, [In] double prgNumber, [In] int lLineNumber, [In] int lBlockCounter, [In] double percent, [In][MarshalAs(UnmanagedType.BStr)] string strBlockLength);
}
