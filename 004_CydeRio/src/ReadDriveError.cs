/*
 * Declares a COM dispatch interface with Init, taking an int handle and returning a short result,
 * and Close, plus a callback interface whose ValueChanged passes two VARIANT arguments, with a
 * delegate of identical shape for managed handlers. With no Fire method declared here, values
 * reach the client only through that callback. Members are invoked by DispId through IDispatch, so
 * the numbers must match the COM object's type information.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{


  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("AC290452-5A64-4A3E-B607-8B0F09E241F5")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadDriveError
  {
    
    /// <summary>
    /// The short result is returned exactly as the COM object produces it; its meaning is not
    /// defined by this declaration.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(3)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short Init(int groupManagerHandle);
    
    [System.Runtime.InteropServices.DispIdAttribute(4)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Close();
  }




  /// <summary>
  /// Callback interface identified by its own GUID; the COM object raises ValueChanged on a client
  /// sink through DispId 1.
  /// </summary>
  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("F83854B6-51B9-4256-B410-8F59FF2A2155")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadDriveErrorEvents
  {
    
    /// <summary>
    /// vtArrayIndex and vtArrayValues are marshaled as VARIANTs and arrive as object, so the
    /// handler must check their types and contents before use.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void ValueChanged([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
  }




  /// <summary>
  /// ComVisible(false) keeps the delegate out of COM's view, and its parameters mirror
  /// ValueChanged, including the Struct marshaling.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDReadDriveErrorEvents_ValueChangedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
}
