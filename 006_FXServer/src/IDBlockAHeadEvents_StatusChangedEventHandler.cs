/*
 * Handler delegate matching StatusChanged, taking two short line values.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDBlockAHeadEvents_StatusChangedEventHandler([In] short nLineActive, [In] short nLineOnError);
}
