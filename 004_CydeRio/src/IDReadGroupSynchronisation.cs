/*
 * Declares a dispatch-only COM interface exposing Init, Close and FireAll, each reached through
 * IDispatch by its DispId rather than by vtable slot.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// This Guid must match the component's interface ID, otherwise casting the COM object to this
    /// interface fails.
    /// </summary>
    [ComImport]
    [Guid("3346F4DA-6586-4BEF-90DC-331A2EC2447D")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadGroupSynchronisation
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
