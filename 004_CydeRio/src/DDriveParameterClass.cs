using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("C23BF563-35B7-4EED-B382-900473E47243")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDriveParameterEvents\0\0")]
  [ComImport()]
  public partial class DDriveParameterClass : DDriveParameter, IDDriveParameter, IDDriveParameterEvents_Event
  {
    
    // Dispid = 3
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Close();

    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Init(int groupManagerHandle, short drive, short Parameter, short quantity);

    // Dispid = 5
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short WriteParameter(int groupManagerHandle, short drive, short Parameter, 
                                               [MarshalAs(UnmanagedType.Struct)] object values);

    // Dispid = 6
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short ParameterToMem(int groupManagerHandle, 
                                               [MarshalAs(UnmanagedType.Struct)] object drives);

    // Dispid = 7
    [DispId(7)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short ChangeDriveState(int groupManagerHandle, 
                                                 [MarshalAs(UnmanagedType.Struct)] object drives, 
                                                 short state);

    // Dispid = 8
    [DispId(8)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short DriveDefinitionFileAvailable(int groupManagerHandle);

    public virtual extern event IDDriveParameterEvents_ValueChangedEventHandler ValueChanged;
    public virtual extern event IDDriveParameterEvents_ParameterWrittenEventHandler ParameterWritten;
    public virtual extern event IDDriveParameterEvents_ParameterToMemWrittenEventHandler ParameterToMemWritten;
    public virtual extern event IDDriveParameterEvents_ChangeStateWrittenEventHandler ChangeStateWritten;
    public virtual extern event IDDriveParameterEvents_IsDriveDefinitionFileAvailableEventHandler IsDriveDefinitionFileAvailable;
  }
}
