/*
 * Declares a dispatch-only COM interface with only Init and Close, which are invoked by DispIds 3
 * and 4 through IDispatch.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// The runtime queries the COM object for this Guid, so a mismatch makes the cast fail.
    /// </summary>
    [ComImport]
    [Guid("3FFC49CC-605C-497B-B91B-E0D81C52E37C")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadPhysicalAxes
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        short Init(int groupManagerHandle);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Close();
    }
}
