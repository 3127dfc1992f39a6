/*
 * Delegate matching IDHomeStatusEvents.Written, taking a handle and an error code.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDHomeStatusEvents_WrittenEventHandler([In] int lHandle, [In] int errorCode);
}
