/*
 * Declares a COM dispatch interface with Init, taking an int handle and returning a short result,
 * plus Close and FireAll, which return nothing, and a callback interface whose ValueChanged passes
 * a short and an int. The matching delegate lets managed code attach a handler for that callback.
 * Every member is reached by its DispId through IDispatch, so those numbers must match the COM
 * object.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{


  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("DD65E4B3-4569-4ACD-8593-83CBABF7B16A")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadAngularOffset
  {
    
    [System.Runtime.InteropServices.DispIdAttribute(3)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short Init(int groupManagerHandle);
    
    [System.Runtime.InteropServices.DispIdAttribute(4)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Close();
    
    /// <summary>
    /// FireAll takes no arguments and returns no value, so anything it yields can only come back
    /// through the callback interface.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(5)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void FireAll();
  }





  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("D126D382-AD05-421F-9BD4-A81FBD926AC5")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadAngularOffsetEvents
  {
    
    /// <summary>
    /// valid is a short, not a bool, and angle is an int; their units and ranges are decided by the
    /// COM object, not by this declaration.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void ValueChanged(short valid, int angle);
  }





  /// <summary>
  /// The delegate keeps the same short and int parameters in the same order as ValueChanged, since
  /// IDispatch passes callback arguments by position.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDReadAngularOffsetEvents_ValueChangedEventHandler(short valid, int angle);
}
