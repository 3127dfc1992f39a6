/*
 * Handler delegate matching InterAxisCalibrationsWritten, taking lHandle and errorCode.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDAxisCalibrationsEvents_InterAxisCalibrationsWrittenEventHandler([In] int lHandle, [In] int errorCode);
}
