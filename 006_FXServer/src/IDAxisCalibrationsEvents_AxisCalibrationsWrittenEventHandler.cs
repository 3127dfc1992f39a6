/*
 * Handler delegate matching AxisCalibrationsWritten, taking lHandle and errorCode.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDAxisCalibrationsEvents_AxisCalibrationsWrittenEventHandler([In] int lHandle, [In] int errorCode);
}
