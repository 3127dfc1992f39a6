using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadOffsetOnBlockEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
