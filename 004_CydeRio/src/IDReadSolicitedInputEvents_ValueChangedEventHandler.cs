/*
 * Handler signature for IDReadSolicitedInputEvents.ValueChanged, taking Solicited and NcMode.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDReadSolicitedInputEvents_ValueChangedEventHandler(short Solicited, short NcMode);
}
