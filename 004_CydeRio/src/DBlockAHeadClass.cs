using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("9BC9AF45-1931-4F98-BEED-6CA938D13D78")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDBlockAHeadEvents\0\0")]
  [ComImport()]
  public partial class DBlockAHeadClass : DBlockAHead, IDBlockAHead, IDBlockAHeadEvents_Event
  {
    
    // Dispid = 5
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle);

    // Dispid = 6
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void FireAll();

    // Dispid = 7
    [DispId(7)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Close();

    public virtual extern event IDBlockAHeadEvents_LineChangedEventHandler LineChanged;
    public virtual extern event IDBlockAHeadEvents_StatusChangedEventHandler StatusChanged;
  }
}
