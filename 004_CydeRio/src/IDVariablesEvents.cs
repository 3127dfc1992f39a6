/*
 * Declares an IDispatch-only COM interface whose two methods carry two VARIANTs, vtArrayIndex and
 * vtArrayValues, or a short error code.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport()]
    [Guid("1F850AC4-28F3-4AA4-803D-EEDCE96D3CB3")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDVariablesEvents
    {
        [DispId(1)]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

        [DispId(2)]
        void VariableWritten(short errorcode);
    }
}
