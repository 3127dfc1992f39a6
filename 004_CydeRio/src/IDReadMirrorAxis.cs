/*
 * Declares a dispatch-only COM interface offering Init, Close and FireAll, which are invoked
 * through IDispatch by DispId, so those ids must match the component.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// This Guid is the interface ID sent to QueryInterface, so it must equal the component's value
    /// or the cast fails.
    /// </summary>
    [ComImport]
    [Guid("9F68F24D-7D61-44A1-A11C-5CF130D9247C")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadMirrorAxis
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
