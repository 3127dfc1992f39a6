/*
 * Describes, for COM interop, a dispatch interface that takes an int handle in Init and a text
 * command in ExecuteCommand, each returning a short result, plus a callback interface whose
 * CommandWritten carries a short error code, with a delegate of the same shape. Calls are routed
 * by DispId through IDispatch, so those numbers, not the method names or their order, decide which
 * member on the COM object is reached.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{


  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("5DB03661-A4CC-11D4-BF6E-006097FA0204")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDMdiCommand
  {

    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short Init(int groupManagerHandle);

    /// <summary>
    /// The string is marshaled as a BSTR, so a null reference goes out as a null BSTR, not as an
    /// empty string.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(2)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short ExecuteCommand([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string command);
  }




  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("04E5E462-7790-456C-894D-ABAC1C45FEC3")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDMdiCommandEvents
  {

    /// <summary>
    /// DispId 1 here is scoped to this callback interface and is unrelated to DispId 1 on
    /// IDMdiCommand.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void CommandWritten(short errorcode);
  }



  /// <summary>
  /// The parameter must stay short to match CommandWritten; the handler gets the code exactly as
  /// the COM object sends it.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDMdiCommandEvents_CommandWrittenEventHandler(short errorcode);

}
