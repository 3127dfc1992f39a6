/*
 * Declares a dual COM interface with Close, ResetTimes, an Init that takes no handle unlike the
 * other Init methods here, and two queries whose results arrive as VARIANTs.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [Guid("E0529069-DC38-4403-8BDE-D91013674958")]
    [TypeLibType(4288)]
    public interface IDMonitor {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void Close();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        short Init();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void ResetTimes();

        /// <summary>
        /// GetOpenObjects and GetActiveTaskNames return VARIANTs as boxed objects, so callers must
        /// check the runtime type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetOpenObjects();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetActiveTaskNames();
    }
}
