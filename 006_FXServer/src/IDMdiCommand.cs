/*
 * Declares a dual COM interface with Init, which takes a group manager handle, and ExecuteCommand,
 * which sends its command string as a BSTR and returns a short.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [TypeLibType(4288)]
    [Guid("1D2402D8-C701-45A2-8F16-A71103D53642")]
    public interface IDMdiCommand {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        short Init([In] int groupManagerHandle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        short ExecuteCommand([In][MarshalAs(UnmanagedType.BStr)] string command);
    }
}
