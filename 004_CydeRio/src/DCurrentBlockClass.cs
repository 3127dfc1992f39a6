using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("D03FDF18-A0F7-11D4-BF6E-444553540000")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDCurrentBlockEvents\0\0")]
  [ComImport()]
  public partial class DCurrentBlockClass : DCurrentBlock, IDCurrentBlock, IDCurrentBlockEvents_Event
  {
    
    // Dispid = 3
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle);

    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Close();

    public virtual extern event IDCurrentBlockEvents_ValuesChangedEventHandler ValuesChanged;
  }
}
