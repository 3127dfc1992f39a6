using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadEquivalentAddressEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
