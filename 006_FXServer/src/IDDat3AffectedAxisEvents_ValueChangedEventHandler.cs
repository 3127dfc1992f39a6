/*
 * Handler delegate matching ValueChanged, taking a short affectedAxis.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDDat3AffectedAxisEvents_ValueChangedEventHandler([In] short affectedAxis);
}
