/*
 * Declares an IDispatch-only COM interface whose three methods pass a BSTR text line, a short
 * status and percent, or a VARIANT with a short error code.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport()]
    [Guid("3ECCA91F-57CB-4012-A3E7-7E1BB4F2070D")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDUniteTestEvents
    {
        [DispId(1)]
        void line([MarshalAs(UnmanagedType.BStr)] string text);

        [DispId(2)]
        void FileTransferStatus(short status, short percent);

        [DispId(3)]
        void BufferResponse([MarshalAs(UnmanagedType.Struct)] object data, short errorcode);
    }
}
