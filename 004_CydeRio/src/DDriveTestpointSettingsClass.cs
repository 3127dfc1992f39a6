using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("D65DA2F0-4039-4A1B-9247-79E782AAF4D3")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDriveTestpointSettingsEvents\0\0")]
  [ComImport()]
  public partial class DDriveTestpointSettingsClass : DDriveTestpointSettings, IDDriveTestpointSettings, IDDriveTestpointSettingsEvents_Event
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

    // Dispid = 6
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short WriteSettings(int groupManagerHandle, [MarshalAs(UnmanagedType.Struct)] object values);

    public virtual extern event IDDriveTestpointSettingsEvents_ValueChangedEventHandler ValueChanged;
    public virtual extern event IDDriveTestpointSettingsEvents_SettingsWrittenEventHandler SettingsWritten;
  }
}
