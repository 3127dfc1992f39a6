/*
 * Declares the event interface whose callback passes a line number, a message number and a BSTR
 * text, plus a managed delegate with the same signature.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("52C1D841-5E3E-4FBB-A3B0-68735DCC60A6")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadPlcMessageEvents
    {
        /// <summary>
        /// The two shorts arrive by value and the BSTR text is converted into a managed string, so
        /// a handler receiving a message can read all three directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ValueChanged(short nLineNumber, short nMsgNumer, [MarshalAs(UnmanagedType.BStr)] string text);
    }

    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadPlcMessageEvents_ValueChangedEventHandler(short nLineNumber, short nMsgNumer, [MarshalAs(UnmanagedType.BStr)] string text);
}
