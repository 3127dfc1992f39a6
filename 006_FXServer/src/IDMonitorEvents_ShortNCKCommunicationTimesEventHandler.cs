/*
 * Delegate matching IDMonitorEvents.ShortNCKCommunicationTimes, taking index and value VARIANTs
 * received as objects.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDMonitorEvents_ShortNCKCommunicationTimesEventHandler([In][MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
