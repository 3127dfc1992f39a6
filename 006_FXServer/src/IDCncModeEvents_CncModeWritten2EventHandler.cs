/*
 * Handler delegate matching CncModeWritten2, taking lHandle and errorCode.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDCncModeEvents_CncModeWritten2EventHandler([In] int lHandle, [In] short errorCode);
}
