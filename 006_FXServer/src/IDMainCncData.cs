/*
 * Declares a dual COM interface of queries for version and identifier strings, parameters, group
 * numbers, precisions, override limits, axis properties, system option flags and drive data, plus
 * Reload and Init. No member uses PreserveSig, so the runtime turns a failing HRESULT into a
 * COMException and returns the retval out-parameter as the method result. A dual interface is
 * bound through its vtable, so members must keep their declared order, which follows DispIds 3 to
 * 48 without gaps; inserting or moving one shifts every later slot.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    /// <summary>
    /// TypeLibType 4288 combines the dispatchable, dual and non-extensible type-library flags, and
    /// with no InterfaceType attribute the runtime treats the interface as dual.
    /// </summary>
    [ComImport]
    [TypeLibType(4288)]
    [Guid("9070B40C-0659-4BF1-8448-3219526A41BF")]
    public interface IDMainCncData {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        short Reload();

        /// <summary>
        /// For a BStr return, the runtime copies the native BSTR into a .NET string and frees the
        /// native one, and a null BSTR comes back as null.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetServerVersion();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCncIdentifier();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCncVersion();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        int GetAffairNumber();

        /// <summary>
        /// Both arguments are 16-bit, so a larger int must be cast, and an unchecked cast wraps:
        /// (short)40000 becomes -25536.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        int GetParameter([In] short parameter, [In] short n);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        short GetCncGroupNumber();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        short GetPlcGroupNumber();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        int GetLinearPrecision();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        int GetRotatePrecision();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        short GetFeedOverrideMin([In] short nGroup);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        short GetFeedOverrideMax([In] short nGroup);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        short GetSpindleOverrideMin([In] short number);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        short GetSpindleOverrideMax([In] short number);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        bool IsUpdated();

        /// <summary>
        /// On a COM interface a bool result marshals as VARIANT_BOOL by default, so VARIANT_TRUE
        /// (-1) arrives as true and VARIANT_FALSE (0) as false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        bool IsMillingMachine([In] short nGroup);

        /// <summary>
        /// Unlike the bool axis checks around it, IsRotationAxis returns a raw short, so callers
        /// must compare the number themselves.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        short IsRotationAxis([In] short nGroup, [In] short nAxis);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        short GetPhysicalAxisNumber([In] short nGroup, [In] short nAxis);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        short GetSystemInitError();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        short GetNewExceptionFlag();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetNCKBoardIdentifier();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        bool HasSystemOptionDupicatedAxis();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        bool HasSystemOptionTool255();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        bool HasSystemOptionTurningOnMilling();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(27)]
        bool IsXDiameterAxis([In] short nGroup);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(28)]
        bool IsUDiameterAxis([In] short nGroup);

        /// <summary>
        /// Init is declared at DispId 29, in the middle of the interface, and must stay in this
        /// position because a dual binding calls the vtable slot, not the name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(29)]
        short Init([In] int groupManagerHandle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        bool IsDigitalAxisAvailable();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetNCKBoardSerial();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(32)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetNCKMACEth1();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(33)]
        int GetPhycoreSerial();

        /// <summary>
        /// The result is a VARIANT that arrives as a boxed object, so callers must check its
        /// runtime type, such as an array, before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(34)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetDriveAvailable();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(35)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetDriveRevision([In] short driveId);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(36)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCncBootVersion();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(37)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCncFPGAVersion();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(38)]
        bool IsLinearNanoIp();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(39)]
        bool IsRotateNanoIp();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(40)]
        bool HasSystemOptionG81();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(41)]
        bool HasSystemOptionKinematicMilling();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(42)]
        bool HasSystemOptionKinematicTurning();

        /// <summary>
        /// The display precision pair at DispIds 43 and 44 is separate from GetLinearPrecision and
        /// GetRotatePrecision at DispIds 11 and 12, and each is its own server call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(43)]
        int GetLinearDisplayPrecision();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(44)]
        int GetRotateDisplayPrecision();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        bool HasSystemOptionVECOMP();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(46)]
        bool HasSystemOptionVECOMP5Axis();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(47)]
        bool HasSystemOptionVECOMPRotary();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(48)]
        bool HasSystemOptionG248();
    }
}
