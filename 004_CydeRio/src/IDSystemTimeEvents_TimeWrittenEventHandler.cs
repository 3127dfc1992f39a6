/*
 * Handler signature for IDSystemTimeEvents.TimeWritten, taking the short error code.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDSystemTimeEvents_TimeWrittenEventHandler(short nErrorcode);
}
