/*
 * Handler delegate matching CncModeWritten, taking only a short errorCode.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDCncModeEvents_CncModeWrittenEventHandler([In] short errorCode);
}
