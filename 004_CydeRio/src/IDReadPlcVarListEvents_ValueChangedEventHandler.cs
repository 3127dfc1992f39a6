/*
 * Handler type whose parameters match IDReadPlcVarListEvents.ValueChanged; ComVisible false keeps
 * it hidden from COM.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDReadPlcVarListEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
