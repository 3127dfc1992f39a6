/*
 * Handler signature for IDReadTestExectimeEvents.ValueChanged, taking the int time.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDReadTestExectimeEvents_ValueChangedEventHandler(int time);
}
