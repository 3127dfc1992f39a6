/*
 * Declares a COM dispatch interface with Init, which takes an int handle and returns a short
 * result, and Close and FireAll, which return nothing, plus a callback interface whose
 * ValueChanged carries two shorts and a string. A delegate with the same parameters and marshaling
 * serves managed handlers. Each member is reached by its DispId through IDispatch.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{


  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("69E9AB49-A83B-44F3-9662-AD7BB808AA5D")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadCncError
  {
    
    /// <summary>
    /// The int handle goes out as a 4-byte integer VARIANT and the short result comes back
    /// unchanged to the caller.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(3)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    short Init(int groupManagerHandle);
    
    [System.Runtime.InteropServices.DispIdAttribute(4)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Close();
    
    [System.Runtime.InteropServices.DispIdAttribute(5)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void FireAll();
  }





  /// <summary>
  /// This callback interface has its own GUID, separate from IDReadCncError, and a client sink must
  /// implement it for ValueChanged to reach managed code.
  /// </summary>
  [System.Runtime.InteropServices.ComImportAttribute()]
  [System.Runtime.InteropServices.GuidAttribute("86253D69-6099-43FD-B29B-72675C3295B6")]
  [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
  [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  public interface IDReadCncErrorEvents
  {
    
    /// <summary>
    /// nErrorLine and nErrorNumber are 16-bit, so they hold values only up to 32767; line arrives
    /// as a BSTR converted to a managed string, which is null when the COM object sends a null
    /// BSTR.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1)]
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void ValueChanged(short nErrorLine, short nErrorNumber, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string line);
  }




  /// <summary>
  /// ComVisible(false) hides the delegate from COM, and the BStr attribute on line keeps its
  /// signature identical to ValueChanged.
  /// </summary>
  [System.Runtime.InteropServices.ComVisibleAttribute(false)]
  public delegate void IDReadCncErrorEvents_ValueChangedEventHandler(short nErrorLine, short nErrorNumber, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string line);

}
