/*
 * Handler delegate matching InterAxisCalibrationsClear, taking lHandle and errorCode.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDAxisCalibrationsEvents_InterAxisCalibrationsClearEventHandler([In] int lHandle, [In] int errorCode);
}
