/*
 * Declares a dispatch-only COM interface whose Init, Close and FireAll calls reach the component
 * through IDispatch by DispId, so the DispIds, not the member order, must match the component.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// The Guid is the interface ID the runtime asks the COM object for, so it must equal the
    /// component's registered value or the cast fails.
    /// </summary>
    [ComImport]
    [Guid("B05F9C0C-0C3B-4A4C-BD61-69D7222B28C3")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadDuplicateAxis
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        short Init(int groupManagerHandle);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void Close();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        void FireAll();
    }
}
