/*
 * Handler signature for IDToolEvents.ToolDataWritten, taking the int handle and short error code.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDToolEvents_ToolDataWrittenEventHandler(int nHandle, short nErrorcode);
}
