/*
 * Declares the callback interface whose ValueChanged method delivers a single line as a BSTR at
 * DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("C0F8B9D8-0541-4A26-BEC6-C0FFE6CB8B39"), ComImport]
    public interface IDReadProgramTreeEvents
    {
        /// <summary>
        /// The BSTR is marshalled into a managed string, so handlers receive ordinary .NET text.
        /// </summary>
        [DispId(1), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ValueChanged([MarshalAs(UnmanagedType.BStr)] string line);
    }
}
