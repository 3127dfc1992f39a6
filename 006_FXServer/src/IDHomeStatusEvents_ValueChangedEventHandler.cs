/*
 * Delegate matching IDHomeStatusEvents.ValueChanged parameter for parameter, with both VARIANT
 * arguments received as objects.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDHomeStatusEvents_ValueChangedEventHandler([In][MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
