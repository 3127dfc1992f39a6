/*
 * Delegate matching IDInterpoEvents.ValuesChanged, taking one VARIANT received as an object.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDInterpoEvents_ValuesChangedEventHandler([In][MarshalAs(UnmanagedType.Struct)] object vtValues);
}
