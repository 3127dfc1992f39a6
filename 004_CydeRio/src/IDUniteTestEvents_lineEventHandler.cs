/*
 * Delegate matching line's single text parameter, marshalled as a COM BSTR.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDUniteTestEvents_lineEventHandler([MarshalAs(UnmanagedType.BStr)] string text);
}
