/*
 * Declares managed views of COM interfaces so .NET code can call unmanaged reader objects and
 * receive their callbacks. Most command interfaces share an Init, Close and FireAll shape, where
 * Init takes a group manager handle and returns a short. IDReadELS adds per-parameter registration
 * keyed by handles the caller supplies, and IDReadNCKSymbolicVariables passes its variable set to
 * Init as a VARIANT. The four Events interfaces are IDispatch-only callback contracts, and each
 * callback method has a ComVisible(false) delegate with the same signature. Nothing here holds
 * state; every call goes straight to the COM object.
 */
namespace FXServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// With no InterfaceType attribute the interface is dual, so early-bound calls go by vtable
    /// slot in declaration order. Moving or inserting a member would call the wrong native method,
    /// and the Guid must equal the native interface ID for the cast to succeed.
    /// </summary>
    [ComImport, TypeLibType((short) 0x10c0), Guid("C2FE8703-FF47-4B86-A7FD-DF3A9A0BAE28")]
    public interface IDReadDriveAvailable
    {
        /// <summary>
        /// No member here uses PreserveSig, so a failing HRESULT surfaces as a COMException; the
        /// short is the method's own return value, passed back uninterpreted.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In] int groupManagerHandle);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        void FireAll();
    }

    [ComImport, TypeLibType((short) 0x10c0), Guid("4A539F7A-A07C-4FEE-A080-7D4C4B71C67C")]
    public interface IDReadDriveError
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void Close();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
    }

    [ComImport, Guid("C8188343-908B-48B7-8C89-337CF59CBD76"), TypeLibType((short) 0x10c0)]
    public interface IDReadDuplicateAxis
    {
        /// <summary>
        /// DispIds here start at 5 rather than 3, so late-bound callers must use these numbers and
        /// not those of the sibling interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        void Close();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        void FireAllValues();
    }

    [ComImport, Guid("3B7DDD09-0279-41B2-A2E3-1643D239EF65"), TypeLibType((short) 0x10c0)]
    public interface IDReadDynOpC
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In] int groupManagerHandle);
        /// <summary>
        /// ReadOnceDynOpC in the events interface takes an lHandle of the same int type, so a
        /// handler can compare it with the value passed here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        short ReadOnce([In] int lHandle);
    }

    /// <summary>
    /// Being IDispatch-only, this interface is called by DispId, so the DispId values, not member
    /// order, must match the source; PreserveSig keeps the void signature without HRESULT wrapping.
    /// </summary>
    [Guid("282F9F1D-0F46-4AF8-9167-272327D5F10B"), ComImport, TypeLibType((short) 0x1000), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadDynOpCEvents
    {
        /// <summary>
        /// OperList is marshalled as a VARIANT, so the handler receives a boxed object whose
        /// runtime type it must test before use.
        /// </summary>
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(1)]
        void ReadOnceDynOpC([In] int lHandle, short NumberOfOperators, [MarshalAs(UnmanagedType.Struct)] object OperList);
    }

    /// <summary>
    /// The delegate mirrors ReadOnceDynOpC parameter for parameter, including the VARIANT
    /// marshalling, and must be kept in step with it; ComVisible(false) keeps it out of COM export.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadDynOpCEvents_ReadOnceDynOpCEventHandler([In] int lHandle, short NumberOfOperators, [MarshalAs(UnmanagedType.Struct)] object OperList);

    [ComImport, TypeLibType((short) 0x10c0), Guid("89035C18-762D-4035-BC04-85851D12F414")]
    public interface IDReadELS
    {
        /// <summary>
        /// The handle is a short, so it only covers -32768 to 32767; a handle such as 40000 needs
        /// AddParameter2, whose int handle pairs with RemoveParameter2 and GetParameterAddress2.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        short AddParameter([MarshalAs(UnmanagedType.BStr), In] string lpszPara, [In] short nHandle);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveAll();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        short RemoveParameter([In] short nHandle);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)]
        string GetParameterAddress([In] short nHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        void FireAll();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        short AddParameter2([MarshalAs(UnmanagedType.BStr), In] string lpszPara, [In] int nHandle);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        short RemoveParameter2([In] int nHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)][return: MarshalAs(UnmanagedType.BStr)]
        string GetParameterAddress2([In] int nHandle);
        /// <summary>
        /// Like the 2-suffixed members, this takes an int handle, so handles above the short range
        /// work here too.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        short AddParameterReadOnce([In, MarshalAs(UnmanagedType.BStr)] string lpszPara, [In] int nHandle);
    }

    [ComImport, Guid("0A27B26F-A401-44D2-86B8-5F609035B426"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType((short) 0x1000)]
    public interface IDReadELSEvents
    {
        /// <summary>
        /// ValueChanged reports a short handle and ValueChanged2 an int handle, matching the width
        /// used when the parameter was added.
        /// </summary>
        [DispId(1), PreserveSig, MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void ValueChanged([In] short nHandle, [In] double dValue, [In] short nerrorCode);
        [DispId(2), PreserveSig, MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void ValueChanged2([In] int nHandle, [In] double dValue, [In] short nerrorCode);
        /// <summary>
        /// ValueChanged3 delivers the value as a VARIANT object rather than a double, along with
        /// DataType and Writable as shorts, so a handler must inspect the boxed type.
        /// </summary>
        [DispId(3), PreserveSig, MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void ValueChanged3([In] int nHandle, [MarshalAs(UnmanagedType.Struct), In] object value, [In] short DataType, [In] short Writable, [In] short nerrorCode);
    }

    /// <summary>
    /// The three delegates are matched to their event methods by name and signature, not by
    /// declaration order; each must change together with its event method.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadELSEvents_ValueChanged2EventHandler([In] int nHandle, [In] double dValue, [In] short nerrorCode);

    [ComVisible(false)]
    public delegate void IDReadELSEvents_ValueChanged3EventHandler([In] int nHandle, [MarshalAs(UnmanagedType.Struct), In] object value, [In] short DataType, [In] short Writable, [In] short nerrorCode);

    [ComVisible(false)]
    public delegate void IDReadELSEvents_ValueChangedEventHandler([In] short nHandle, [In] double dValue, [In] short nerrorCode);

    [ComImport, Guid("D1C722D8-C4AA-4A3C-964D-DD886341C8F5"), TypeLibType((short) 0x10c0)]
    public interface IDReadEquivalentAddress
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        short Init([In] int groupManagerHandle);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
    }

    [Guid("0C25D8F3-7CA1-41D6-B25B-0A73C9F4EE45"), ComImport, TypeLibType((short) 0x10c0)]
    public interface IDReadGroupSynchronisation
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        short Init([In] int groupManagerHandle);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        void FireAll();
    }

    [Guid("B43589A1-E047-4B74-98E8-9919965B12A6"), TypeLibType((short) 0x10c0), ComImport]
    public interface IDReadLoopCount
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        void FireAll();
    }

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport, TypeLibType((short) 0x1000), Guid("E3FCFD55-4B66-456E-A6BD-C9F93795F56C")]
    public interface IDReadLoopCountEvents
    {
        /// <summary>
        /// ValueChanged and ValueChanged2 report the same pair of counts, as shorts or as ints;
        /// counts above 32767 only fit the int form.
        /// </summary>
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(1)]
        void ValueChanged([In] short count, [In] short residue);
        [PreserveSig, DispId(2), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void ValueChanged2([In] int count, [In] int residue);
    }

    [ComVisible(false)]
    public delegate void IDReadLoopCountEvents_ValueChanged2EventHandler([In] int count, [In] int residue);

    [ComVisible(false)]
    public delegate void IDReadLoopCountEvents_ValueChangedEventHandler([In] short count, [In] short residue);

    [ComImport, TypeLibType((short) 0x10c0), Guid("F495A2EE-0406-4AB6-BF15-7343D0A23D51")]
    public interface IDReadMirrorAxis
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In] int groupManagerHandle);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
    }

    [Guid("4335B43C-AC29-4272-8AD5-9E07B170413B"), ComImport, TypeLibType((short) 0x10c0)]
    public interface IDReadNCKSymbolicVariables
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void FireAll();
        /// <summary>
        /// Unlike its siblings, Init here comes last with DispId 5 and takes a second argument, a
        /// VARIANT holding the variables, alongside the group manager handle.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        short Init([In] int groupManagerHandle, [MarshalAs(UnmanagedType.Struct), In] object Variables);
    }
}
