/*
 * Delegate matching IDMainCncDataEvents.Updated, with no parameters.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDMainCncDataEvents_UpdatedEventHandler();
}
