/*
 * Declares managed views of COM objects so .NET code can call them. Each interface is bound by its
 * Guid, and every member carries a DispId. Most methods return a short, and Init takes an int. The
 * events interface and the delegates declare callback shapes whose parameters mirror the read,
 * write and comment calls of the file-access interface. Interfaces without an InterfaceType
 * attribute default to dual, so their member order fixes the vtable layout and must not be
 * changed.
 */
namespace FXServer
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Member order here sets vtable slots under the default dual layout. DispIds alone do not
    /// protect early-bound calls if members are reordered.
    /// </summary>
    [ComImport, Guid("FB24EB99-69FD-44BF-B38B-C84624294AEC"), TypeLibType(0x10c0)]
    public interface IDDriveTestpoint
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In] int groupManager);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        void FireAll();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        short ReadDriveTPSetting([In] short drive);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        short ReadTestpoint([In, MarshalAs(UnmanagedType.Struct)] object drive, [MarshalAs(UnmanagedType.Struct), In] object Testpoint);
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate out of COM. Its empty parameter list is the signature
    /// a handler must match.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveTestpointEvents_TestpointSettingChangedEventHandler();

    [TypeLibType(0x10c0), Guid("CD2415D4-1FB5-4F5B-8BB4-B1090508460A"), ComImport]
    public interface IDEndPosition
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Close();
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In] int groupManagerHandle);
    }

    [Guid("0C16BF86-A7DD-443E-AC86-A2D468DDB409"), ComImport, TypeLibType(0x10c0)]
    public interface IDFeedOverride
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void FireAll();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In] int groupManagerHandle);
    }

    /// <summary>
    /// The read, write and comment calls come in three generations that differ only in integer
    /// width. The first uses short id, address and offset. The second widens address and offset to
    /// int, but ReadPartProgramComment2 instead widens only id. The third widens id as well. Pick
    /// the generation whose ranges fit the values being passed.
    /// </summary>
    [ComImport, TypeLibType(0x10c0), Guid("277D3C33-4676-49C6-8750-51EA33036E57")]
    public interface IDFileAccessDirect
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        short ReadLines([In] short id, [In] double program, [In] short Address, [In] short offset, [In] short Numbers);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        short WriteLine([In] short id, [In] double program, [In] short Address, [In] short offset, [In] short mode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        short CancelReadLine();
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        short ReadPartProgramComment([In] short id, [In] double program, [In] short zone);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        short ReadLines2([In] short id, [In] double program, [In] int Address, [In] int offset, [In] short Numbers);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        short WriteLine2([In] short id, [In] double program, [In] int Address, [In] int offset, [In] short mode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        short ReadPartProgramComment2([In] int id, [In] double program, [In] short zone);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        short ReadLines3([In] int id, [In] double program, [In] int Address, [In] int offset, [In] short Numbers);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        short WriteLine3([In] int id, [In] double program, [In] int Address, [In] int offset, [In] short mode, [In, MarshalAs(UnmanagedType.BStr)] string line);
    }

    /// <summary>
    /// This is a pure IDispatch interface, so callbacks are matched by DispId and not by position.
    /// This is why LineRead3, with DispId 7, can sit before DispIds 4 to 6 without effect.
    /// </summary>
    [ComImport, Guid("1DBFCC33-FDF6-4F3A-BF10-55FC9C8BE6FE"), TypeLibType(0x1000), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDFileAccessDirectEvents
    {
        /// <summary>
        /// PreserveSig keeps each callback's signature exactly as declared, with no
        /// HRESULT-to-exception translation. Each callback reports an errorCode alongside its
        /// payload.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void LineRead([In] short id, [In] short offset, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LineWritten([In] short id, [In] short errorCode);
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PartProgramCommentReaded([In] short id, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string comment);
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LineRead3([In] int id, [In] int offset, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void LineRead2([In] short id, [In] int offset, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LineWritten2([In] int id, [In] short errorCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void PartProgramCommentReaded2([In] int id, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string comment);
        /// <summary>
        /// The third comment callback adds two extra BSTR strings, pcFileName and symName, after
        /// the comment.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PartProgramCommentReaded3([In] int id, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string comment, [In, MarshalAs(UnmanagedType.BStr)] string pcFileName, [In, MarshalAs(UnmanagedType.BStr)] string symName);
    }

    /// <summary>
    /// This delegate's parameters match LineWritten2, with an int id and a short errorCode.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_LineWritten2EventHandler([In] int id, [In] short errorCode);

    /// <summary>
    /// This delegate's parameters match LineWritten, with a short id and a short errorCode.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_LineWrittenEventHandler([In] short id, [In] short errorCode);
}
