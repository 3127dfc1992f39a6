/*
 * Delegate matching IDMonitorEvents.RTSCommunicationTimes, taking average, maximum and minimum
 * times.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDMonitorEvents_RTSCommunicationTimesEventHandler([In] int AverageTime, [In] int MaxTime, [In] int MinTime);
}
