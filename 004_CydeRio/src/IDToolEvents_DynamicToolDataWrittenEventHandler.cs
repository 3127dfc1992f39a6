/*
 * Handler signature for IDToolEvents.DynamicToolDataWritten, taking the int handle and short error
 * code.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDToolEvents_DynamicToolDataWrittenEventHandler(int Handle, short errorcode);
}
