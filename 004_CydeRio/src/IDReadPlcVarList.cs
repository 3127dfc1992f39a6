/*
 * Declares a dispatch-only COM interface with Init, AddSingleArgument, Close and FireAll at
 * DispIds 4 to 7, each invoked through IDispatch by its id.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// This Guid must equal the component's interface ID, otherwise casting the COM object to this
    /// interface fails.
    /// </summary>
    [ComImport]
    [Guid("5877BE54-CBCD-4146-B89D-640489777B41")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadPlcVarList
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        short Init(int groupManagerHandle);

        /// <summary>
        /// The var string is passed as a BSTR alongside a short number, and the short result is
        /// returned directly to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        short AddSingleArgument([MarshalAs(UnmanagedType.BStr)] string var, short number);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void Close();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        void FireAll();
    }
}
