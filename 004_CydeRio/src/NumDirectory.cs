/*
 * Binds to a COM object through a dispatch interface of four calls, each returning a short result:
 * DeletePrg with an int, ReadMemorySize with no arguments, ReadDirectory with two shorts, and Init
 * with an int handle. A second dispatch interface lists six callbacks the object raises, and each
 * has a delegate of identical signature for managed handlers. Every member is matched by DispId
 * through IDispatch, so DispIds and parameter types must agree with the COM object's type
 * information, while renaming a method here changes nothing in the call the object receives.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{

  /// <summary>
  /// The GUID names the COM interface this type stands for; casting a COM object to it throws
  /// InvalidCastException when the object does not support that interface.
  /// </summary>
  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("00EF2630-DD5A-474E-BA39-2DAD195E78C5")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDNumDirectory
  {

    /// <summary>
    /// The int argument travels as a 4-byte integer VARIANT; DeletedPrg and DeleteFailed in the
    /// callback interface carry an int of the same name, lPrg.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(3)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short DeletePrg(int lPrg);

    [System.Runtime.InteropServices.DispIdAttribute(4)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short ReadMemorySize();

    /// <summary>
    /// bComment is typed short, not bool, so the caller supplies a number; which values the COM
    /// object accepts for it and for nZone is not fixed by this declaration.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(5)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short ReadDirectory(short bComment, short nZone);

    [System.Runtime.InteropServices.DispIdAttribute(6)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short Init(int groupManagerHandle);
  }




  /// <summary>
  /// The COM object invokes these members by DispId on a sink the client supplies, so a sink must
  /// answer DispIds 1 through 6 with exactly the argument shapes declared here.
  /// </summary>
  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("D9862124-457C-4BCB-BD96-9DEC2868B393")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDNumDirectoryEvents
  {

    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Completed();

    [System.Runtime.InteropServices.DispIdAttribute(2)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Failed(short nSeq, short nReason);

    /// <summary>
    /// bHidden is a short rather than a bool, and lpszComment arrives as a BSTR converted to a
    /// managed string, which is null when the object sends a null BSTR.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(3)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void ReadedFile(int lPrg, int lFileSize, short bHidden, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszComment);

    [System.Runtime.InteropServices.DispIdAttribute(4)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void DeletedPrg(int lPrg);

    [System.Runtime.InteropServices.DispIdAttribute(5)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void DeleteFailed(int lPrg, short nReason);

    /// <summary>
    /// Both arguments are marshaled as VARIANTs, so each reaches the handler as a plain object
    /// whose runtime type must be checked before casting; nothing here fixes their element types or
    /// lengths.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(6)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void MemorySize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
  }



  /// <summary>
  /// Each delegate below mirrors one callback's signature exactly, including its marshaling
  /// attributes, and ComVisible(false) keeps it out of what COM sees.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDNumDirectoryEvents_CompletedEventHandler();

  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDNumDirectoryEvents_FailedEventHandler(short nSeq, short nReason);

  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDNumDirectoryEvents_ReadedFileEventHandler(int lPrg, int lFileSize, short bHidden, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszComment);

  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDNumDirectoryEvents_DeletedPrgEventHandler(int lPrg);

  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDNumDirectoryEvents_DeleteFailedEventHandler(int lPrg, short nReason);

  /// <summary>
  /// The Struct marshaling on both parameters must stay in step with MemorySize, or the delegate no
  /// longer matches the callback it serves.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDNumDirectoryEvents_MemorySizeEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
}
