/*
 * Declares a COM dispatch interface with one parameterless callback, Updated, reached through
 * DispId 1, plus a delegate of the same empty signature so managed code can attach a handler to
 * that callback.
 */
namespace CydeRio
{


  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("779E3004-A217-41AE-B8DD-F1C05478A568")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDMainCncDataEvents
  {

    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Updated();
  }



  /// <summary>
  /// ComVisible(false) keeps this delegate out of COM's view; its empty parameter list has to stay
  /// identical to Updated so a handler can be bound to it.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDMainCncDataEvents_UpdatedEventHandler();

}
