/*
 * Declares a dispatch-only interface with a single callback, Updated, which takes no arguments and
 * is matched by DispId 1.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [Guid("FBB1BC25-F1E3-4347-8D54-428E7BA3D3B5")]
    [TypeLibType(4096)]
    [InterfaceType(2)]
    public interface IDMainCncDataEvents {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(1)]
        void Updated();
    }
}
