/*
 * Delegate matching VariableWritten, passing only its 16-bit error code.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDVariablesEvents_VariableWrittenEventHandler(short errorcode);
}
