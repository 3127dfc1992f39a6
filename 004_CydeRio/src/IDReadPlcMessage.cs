/*
 * Declares a dispatch-only COM interface whose Init, FireAll and Close sit at DispIds 3, 4 and 5,
 * and the runtime invokes them by those ids through IDispatch.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// This Guid is the interface ID sent to the COM object, so it must equal the component's value
    /// or the cast fails.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("BBE22A54-0F6E-4ADE-94F6-05AFCE8A8449")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadPlcMessage
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        short Init(int groupManagerHandle);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void FireAll();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void Close();
    }
}
