/*
 * Declares the callback interface whose ValueChanged method reports a single int named time at
 * DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("4B02E2DC-8072-4921-81FC-11DC5C900736"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadTestExectimeEvents
    {
        /// <summary>
        /// The int crosses COM as a signed 32-bit value.
        /// </summary>
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValueChanged(int time);
    }
}
