/*
 * Delegate with the same parameters and marshaling as IDHomeStatusEvents.ReadOnceValue, hidden
 * from COM.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComVisible(false)]
    public delegate void IDHomeStatusEvents_ReadOnceValueEventHandler([In] int lHandle, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
