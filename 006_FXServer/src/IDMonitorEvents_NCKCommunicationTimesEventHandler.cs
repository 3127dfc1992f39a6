/*
 * Delegate matching IDMonitorEvents.NCKCommunicationTimes, taking index and value VARIANTs
 * received as objects.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDMonitorEvents_NCKCommunicationTimesEventHandler([In][MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
