using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("9C4A832C-9BDE-45B0-9337-616203DEB3AE")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDriveTestpointParameterEvents\0\0")]
  [ComImport()]
  public partial class DDriveTestpointParameterClass : DDriveTestpointParameter, IDDriveTestpointParameter, IDDriveTestpointParameterEvents_Event
  {
    
    // Dispid = 3
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Close();

    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void FireAll();

    // Dispid = 5
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle, short drive);

    public virtual extern event IDDriveTestpointParameterEvents_ValueChangedEventHandler ValueChanged;
  }
}
