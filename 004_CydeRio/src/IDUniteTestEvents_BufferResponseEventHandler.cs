/*
 * Delegate matching BufferResponse's parameters; the VARIANT payload arrives as a plain object.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDUniteTestEvents_BufferResponseEventHandler([MarshalAs(UnmanagedType.Struct)] object data, short errorcode);
}
