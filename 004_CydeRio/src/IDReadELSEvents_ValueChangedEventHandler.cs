using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadELSEvents_ValueChangedEventHandler(short nHandle, double dValue, short nErrorcode);
}
