/*
 * Declares an IDispatch-only COM interface; calls are resolved by DispIds 4 to 7, so those
 * numbers, not declaration order, must match the component.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport()]
    [Guid("35A7292B-763D-4F28-879F-26456A5193D1")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDVariables
    {
        [DispId(4)]
        void Close();

        [DispId(5)]
        short Init(int groupManagerHandle, [MarshalAs(UnmanagedType.BStr)] string Address, short number);

        /// <summary>
        /// The values argument is passed to COM as a VARIANT.
        /// </summary>
        [DispId(6)]
        short WriteVariables(int groupManagerHandle, [MarshalAs(UnmanagedType.BStr)] string Address, [MarshalAs(UnmanagedType.Struct)] object values);

        [DispId(7)]
        void FireAll();
    }
}
