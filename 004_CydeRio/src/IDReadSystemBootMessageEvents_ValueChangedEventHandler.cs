/*
 * Handler signature matching IDReadSystemBootMessageEvents.ValueChanged, with both VARIANT
 * arguments received as object.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDReadSystemBootMessageEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
