/*
 * Declares a dispatch-only COM interface with Init, Close and FireAll at DispIds 3 to 5, which the
 * runtime invokes through IDispatch by those ids.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// The runtime asks the COM object for this Guid, so it must equal the component's interface ID
    /// or the cast fails.
    /// </summary>
    [ComImport]
    [Guid("B2FF84C1-651A-465B-94BC-B1ED4A9B6C10")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadEquivalentAddress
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
