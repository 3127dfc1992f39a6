/*
 * Delegate matching FileTransferStatus's parameters: two 16-bit values, status and percent.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void IDUniteTestEvents_FileTransferStatusEventHandler(short status, short percent);
}
