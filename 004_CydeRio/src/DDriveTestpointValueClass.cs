using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("B1C3DC01-0C76-4F6B-BA9A-A29BE23C1DA1")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDriveTestpointValueEvents\0\0")]
  [ComImport()]
  public partial class DDriveTestpointValueClass : DDriveTestpointValue, IDDriveTestpointValue, IDDriveTestpointValueEvents_Event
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
    public virtual extern short Init(int groupManagerHandle);

    public virtual extern event IDDriveTestpointValueEvents_ValueChangedEventHandler ValueChanged;
  }
}
