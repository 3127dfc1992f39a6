using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("F996F172-CB68-42E8-8F98-63E53D1D123C")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDriveStatusEvents\0\0")]
  [ComImport()]
  public partial class DDriveStatusClass : DDriveStatus, IDDriveStatus, IDDriveStatusEvents_Event
  {
    
    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Close();

    // Dispid = 5
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle, short drive);

    public virtual extern event IDDriveStatusEvents_ValueChangedEventHandler ValueChanged;
  }
}
