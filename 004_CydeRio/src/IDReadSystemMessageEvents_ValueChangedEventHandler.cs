/*
 * Handler signature for IDReadSystemMessageEvents.ValueChanged, taking the message number and
 * text.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDReadSystemMessageEvents_ValueChangedEventHandler(short nMessageNumber, [MarshalAs(UnmanagedType.BStr)] string szText);
}
