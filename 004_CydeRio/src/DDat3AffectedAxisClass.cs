using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("6CF3296F-6056-4D80-AE7B-F85DA0A798EF")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDat3AffectedAxisEvents\0\0")]
  [ComImport()]
  public partial class DDat3AffectedAxisClass : DDat3AffectedAxis, IDDat3AffectedAxis, IDDat3AffectedAxisEvents_Event
  {
    
    // Dispid = 3
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle);

    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Close();

    // Dispid = 5
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int WriteAffectedAxis(short axis);

    // Dispid = 6
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void FireAll();

    public virtual extern event IDDat3AffectedAxisEvents_ValueChangedEventHandler ValueChanged;
    public virtual extern event IDDat3AffectedAxisEvents_WrittenEventHandler Written;
  }
}
