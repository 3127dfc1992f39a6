/*
 * Declares a dispatch-only COM interface with Init, Close and FireAll, which are bound at call
 * time by DispIds 3, 4 and 5 through IDispatch.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// The runtime queries the COM object for this Guid, so a mismatch makes the cast to this
    /// interface fail.
    /// </summary>
    [ComImport]
    [Guid("AAA83FFD-BC01-4945-8B4B-3DEEFC7BDD14")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadLoopCount
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        short Init(int groupManagerHandle);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Close();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void FireAll();
    }
}
