/*
 * Declares a dispatch-only interface of five callbacks that deliver object and task counts, RTS
 * communication average, maximum and minimum times, two NCK communication time index and value
 * pairs, and process thread, handle and memory figures. Each callback is matched by its DispId.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [Guid("A7A37B54-FEE4-4E71-8BF7-74C5F637E916")]
    [TypeLibType(4096)]
    [InterfaceType(2)]
    public interface IDMonitorEvents {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(1)]
        void ObjectCounts([In] int nObjectsCounts, [In] int nTaskCounts);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(2)]
        void RTSCommunicationTimes([In] int AverageTime, [In] int MaxTime, [In] int MinTime);

        /// <summary>
        /// NCKCommunicationTimes and ShortNCKCommunicationTimes share one signature, and only
        /// DispId 3 versus DispId 5 tells them apart, so the two DispIds must not be swapped.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(3)]
        void NCKCommunicationTimes([In][MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

        /// <summary>
        /// All three arguments are unsigned 32-bit, so a value above int.MaxValue, such as
        /// 3000000000, arrives intact instead of negative.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(4)]
        void ProcessInformation([In] uint nThreadsCounts, [In] uint nHandleCounts, [In] uint nProcessMemorySize);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(5)]
        void ShortNCKCommunicationTimes([In][MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
