/*
 * Handler delegate matching ValueChanged, taking mode and preselected as shorts.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDCncModeEvents_ValueChangedEventHandler([In] short mode, [In] short preselected);
}
