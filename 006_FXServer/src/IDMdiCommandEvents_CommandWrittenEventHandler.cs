/*
 * Delegate matching IDMdiCommandEvents.CommandWritten, taking one short retVal.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDMdiCommandEvents_CommandWrittenEventHandler([In] short retVal);
}
