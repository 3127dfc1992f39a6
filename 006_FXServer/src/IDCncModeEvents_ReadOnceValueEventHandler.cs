/*
 * Handler delegate matching ReadOnceValue, taking lHandle, mode and preselected.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDCncModeEvents_ReadOnceValueEventHandler([In] int lHandle, [In] short mode, [In] short preselected);
}
