using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("1491DDAF-74F7-4669-AF85-FAB8093DF91A")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDFileAccessDirectEvents\0\0")]
  [ComImport()]
  public partial class DFileAccessDirectClass : DFileAccessDirect, IDFileAccessDirect, IDFileAccessDirectEvents_Event
  {
    
    // Dispid = 2
    [DispId(2)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle);

    // Dispid = 3
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short ReadLines(short id, double program, short Address, short offset, short Numbers);

    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short WriteLine(short id, double program, short Address, short offset, short mode, 
                                          [MarshalAs(UnmanagedType.BStr)] string line);

    public virtual extern event IDFileAccessDirectEvents_LineReadEventHandler LineRead;
    public virtual extern event IDFileAccessDirectEvents_LineWrittenEventHandler LineWritten;
  }
}
