/*
 * Delegate matching IDMonitorEvents.ObjectCounts, taking two int counts.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDMonitorEvents_ObjectCountsEventHandler([In] int nObjectsCounts, [In] int nTaskCounts);
}
