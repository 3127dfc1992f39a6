/*
 * Declares the event interface whose ValueChanged callback delivers two shorts, count and residue,
 * routed to the handler by DispId 1.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ComImport]
    [Guid("A4379846-82C6-4200-B7ED-0439DC4F5887")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadLoopCountEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ValueChanged(short count, short residue);
    }
}
