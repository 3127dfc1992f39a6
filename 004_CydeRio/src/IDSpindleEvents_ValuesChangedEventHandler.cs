/*
 * Handler signature matching IDSpindleEvents.ValuesChanged, with both VARIANT arguments received
 * as object.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDSpindleEvents_ValuesChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
