/*
 * Declares a dispatch-only COM interface with just Init and Close at DispIds 3 and 4, and no
 * FireAll member.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// This Guid must match the component's interface ID, otherwise the cast to this interface
    /// fails.
    /// </summary>
    [ComImport]
    [Guid("99817BD1-4DCA-479B-8F95-4B45C8480D7A")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadOperatorMessage
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        short Init(int groupManagerHandle);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Close();
    }
}
