/*
 * Declares a dispatch-only interface whose single callback, CommandWritten, delivers a 16-bit
 * retVal. TypeLibType 0x1000 is the same flag value that other files write as 4096.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [Guid("21A620CB-69D9-46F9-8BBD-4FFF5778C97A")]
    [TypeLibType(0x1000)]
    [InterfaceType(2)]
    public interface IDMdiCommandEvents {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(1)]
        void CommandWritten([In] short retVal);
    }
}
