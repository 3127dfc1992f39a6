using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace CydeRio
{
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("F400D4A8-5119-4034-9D88-0C49C8B627AF")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("CydeRio.IDDripfeedTransferEvents\0\0")]
  [ComImport()]
  public partial class DDripfeedTransferClass : DDripfeedTransfer, IDDripfeedTransfer, IDDripfeedTransferEvents_Event
  {
    
    // Dispid = 3
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Activate(double dProgNumber, [MarshalAs(UnmanagedType.BStr)] string sFilename);

    // Dispid = 4
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Deactivate();

    // Dispid = 5
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern bool IsActivate();

    // Dispid = 6
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short StartTransfer();

    // Dispid = 7
    [DispId(7)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short CancelTransfer();

    // Dispid = 8
    [DispId(8)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern bool IsTransferStarted();

    // Dispid = 9
    [DispId(9)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string GetActivatedFileName();

    // Dispid = 10
    [DispId(10)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double GetActivatedFileNumber();

    // Dispid = 11
    [DispId(11)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short Init(int groupManagerHandle);

    // Dispid = 12
    [DispId(12)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void PushStringBuffer([MarshalAs(UnmanagedType.BStr)] string lines);

    public virtual extern event IDDripfeedTransferEvents_ActivateStatusEventHandler ActivateStatus;
    public virtual extern event IDDripfeedTransferEvents_TransferStatusEventHandler TransferStatus;
    public virtual extern event IDDripfeedTransferEvents_TransferFinishedEventHandler TransferFinished;
  }
}
