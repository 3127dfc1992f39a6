/*
 * Handler delegate matching Written, taking a short errorCode.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDDat3AffectedAxisEvents_WrittenEventHandler([In] short errorCode);
}
