using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("A72F7AB6-79EA-43F6-9D9B-4949A9EB0258")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDriveMemoryEvents\0\0")]
  [ComImport()]
  public partial class DDriveMemoryClass : DDriveMemory, IDDriveMemory, IDDriveMemoryEvents_Event
  {
    
    // Dispid = 2
    [DispId(2)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle);

    // Dispid = 3
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short ReadOnce(short id, short driveAddress, short memoryAddress, short Numbers);

    public virtual extern event IDDriveMemoryEvents_MemoryReadEventHandler MemoryRead;
  }
}
