/*
 * Declares a dispatch-only interface with one callback, ValuesChanged, whose single VARIANT
 * argument arrives as an object whose runtime type must be checked before casting.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [TypeLibType(4096)]
    [Guid("1CA5F038-9947-44E9-B50B-089299BF479C")]
    [InterfaceType(2)]
    public interface IDInterpoEvents {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(1)]
        void ValuesChanged([In][MarshalAs(UnmanagedType.Struct)] object vtValues);
    }
}
