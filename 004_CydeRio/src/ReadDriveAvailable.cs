/*
 * Declares a COM dispatch interface with just Init, taking an int handle and returning a short
 * result, and Close, plus a callback interface whose ValueChanged passes two VARIANT arguments.
 * The interface declares no Fire method, so apart from the short that Init returns, values reach
 * the client only through ValueChanged. A matching delegate serves managed handlers, and every
 * member is bound by DispId through IDispatch.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{


  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("DD832028-3528-4452-B1DD-55C3966D5D1B")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadDriveAvailable
  {
    
    /// <summary>
    /// DispId 3 has to match the COM object; IDispatch routes by that number, not by the name Init.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(3)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short Init(int groupManagerHandle);
    
    /// <summary>
    /// Close does not release the runtime callable wrapper; Marshal.ReleaseComObject is a separate
    /// step.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(4)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Close();
  }




  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("6614EAD9-2280-492B-8899-8C8E517FB25C")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadDriveAvailableEvents
  {

    /// <summary>
    /// Both arguments are VARIANTs and reach the handler as object, so the handler must test their
    /// runtime types before casting.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void ValueChanged([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
  }





  /// <summary>
  /// The delegate carries the same Struct marshaling on both parameters as ValueChanged, so one
  /// handler method fits either.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDReadDriveAvailableEvents_ValueChangedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
}
