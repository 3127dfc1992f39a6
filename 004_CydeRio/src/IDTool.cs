/*
 * Declares the dispatch interface for the tool object: Init with a group manager handle, a tool
 * number range, FireAll, two correction writes, and Close. Each write takes an int handle of the
 * same type that the write callbacks in IDToolEvents report back.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("A608CF69-B4B8-4729-B49D-719E6D3773C8"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDTool
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3), PreserveSig]
        short Init(int groupManagerHandle);
        /// <summary>
        /// Takes the first and last tool numbers as shorts and returns a short result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(4)]
        short SetToolRange(short nFirstTool, short nLastTool);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(5)]
        void FireAll();
        /// <summary>
        /// Lengths, radii, their deltas and nH pass as int, while number, direction, type and flag
        /// pass as short; the int nHandle has the same name and type as the handle in
        /// IDToolEvents.ToolDataWritten.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(6)]
        short WriteToolCorr(short nNumber, int nLength_X, int nTipRadius_Z, int nRadius, int nDLength_X, int nDTipRadius_Z, short nDirection, short nType, int nH, short nFlag, int nHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(7)]
        void Close();
        /// <summary>
        /// All values here are shorts except nHandle, an int that matches the Handle parameter of
        /// IDToolEvents.DynamicToolDataWritten by type.
        /// </summary>
        [DispId(8), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short WriteDynToolCorr(short DNumber, short value, short Typ, short nFlag, int nHandle);
    }
}
