/*
 * Declares the spindle callback interface whose ValuesChanged method passes an index VARIANT and a
 * values VARIANT at DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("805AAD28-8504-4D0A-BD08-53A48992944F"), TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport]
    public interface IDSpindleEvents
    {
        /// <summary>
        /// The method name is plural, ValuesChanged, unlike the ValueChanged callbacks elsewhere,
        /// and its handler delegate follows that name.
        /// </summary>
        [PreserveSig, DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ValuesChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
