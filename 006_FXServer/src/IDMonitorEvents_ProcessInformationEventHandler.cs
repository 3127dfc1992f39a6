/*
 * Delegate matching IDMonitorEvents.ProcessInformation, taking three unsigned 32-bit values.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDMonitorEvents_ProcessInformationEventHandler([In] uint nThreadsCounts, [In] uint nHandleCounts, [In] uint nProcessMemorySize);
}
