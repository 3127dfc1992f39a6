using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("6C7BA461-548D-42F1-AD86-CC2538549DB4")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDCncModeEvents\0\0")]
  [ComImport()]
  public partial class DCncModeClass : DCncMode, IDCncMode, IDCncModeEvents_Event
  {
    
    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Close();

    // Dispid = 5
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void FireAll();

    // Dispid = 6
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle);

    // Dispid = 7
    [DispId(7)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void WriteCncMode(int groupManagerHandle, short mode, short bIndependentGroup);

    public virtual extern event IDCncModeEvents_ValueChangedEventHandler ValueChanged;
    public virtual extern event IDCncModeEvents_CncModeWrittenEventHandler CncModeWritten;
  }
}
