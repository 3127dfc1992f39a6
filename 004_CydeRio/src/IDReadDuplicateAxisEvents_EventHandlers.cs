using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_ValidChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_PositionChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_DeltaChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_OffsetChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
