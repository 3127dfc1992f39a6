/*
 * Declares the callback interface whose ValueChanged passes two shorts, Solicited and NcMode, at
 * DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("4359F60A-3628-473C-9BF7-BF5C0EF936B7"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadSolicitedInputEvents
    {
        /// <summary>
        /// Both arguments are plain 16-bit integers and need no marshalling attributes.
        /// </summary>
        [DispId(1), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ValueChanged(short Solicited, short NcMode);
    }
}
