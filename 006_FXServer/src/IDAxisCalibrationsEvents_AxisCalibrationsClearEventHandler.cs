/*
 * Handler delegate matching AxisCalibrationsClear, taking lHandle and errorCode.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDAxisCalibrationsEvents_AxisCalibrationsClearEventHandler([In] int lHandle, [In] int errorCode);
}
