/*
 * Declares a dispatch interface for a COM object with Init, taking an int handle and returning a
 * short result, plus Close and FireAll, and a callback interface whose ValueChanged passes a
 * single int. A delegate of matching shape serves managed handlers of that callback. Calls are
 * bound by DispId through IDispatch, so the declared numbers must agree with the COM object.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{

  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("35476A59-A142-44CA-AF7D-FB2AF27E5D58")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadAcceleration
  {

    [System.Runtime.InteropServices.DispIdAttribute(3)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short Init(int groupManagerHandle);

    [System.Runtime.InteropServices.DispIdAttribute(4)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Close();

    /// <summary>
    /// FireAll returns nothing, so any values it brings about can reach the client only through
    /// ValueChanged.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(5)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void FireAll();
  }



  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("8D91D813-3704-4309-9035-D164BD0F96C4")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadAccelerationEvents
  {

    /// <summary>
    /// The int travels as a 4-byte integer VARIANT; its units are defined by the COM object, not by
    /// this declaration.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void ValueChanged(int acceleration);
  }




  /// <summary>
  /// The signature must stay a single int so that the delegate keeps matching ValueChanged.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDReadAccelerationEvents_ValueChangedEventHandler(int acceleration);
}
