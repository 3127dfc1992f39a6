/*
 * Handler signature matching IDToolEvents.ToolDataChanged, with both VARIANT arguments received as
 * object.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDToolEvents_ToolDataChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
}
