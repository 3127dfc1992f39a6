/*
 * Handler signature matching IDReadProgramTreeEvents.ValueChanged, taking one line string.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDReadProgramTreeEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string line);
}
