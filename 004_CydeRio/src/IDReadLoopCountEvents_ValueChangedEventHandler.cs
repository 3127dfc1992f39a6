using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadLoopCountEvents_ValueChangedEventHandler(short count, short residue);
}
