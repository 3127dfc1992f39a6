/*
 * Handler signature for IDReadSingleMachineparamEvents.ValueChanged, receiving one string line.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDReadSingleMachineparamEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string line);
}
