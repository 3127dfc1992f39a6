/*
 * Declares managed views of existing COM interfaces for a dripfeed transfer component and for
 * drive functions, drive history, drive memory and a drive oscilloscope, plus one delegate per
 * event method. The command interfaces return a short or int status straight away, and the event
 * dispinterfaces carry the error codes and data that the server reports back. Many commands and
 * events share lHandle, nDrive or id parameters, which gives a handler a value to tie an event to
 * its request. None of these types has an implementation, because all behaviour lives in the COM
 * server. Every GUID, DispId and parameter type must therefore stay as the server defines them,
 * and so must the member order of the dual interfaces.
 */
namespace FXServer {
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die DDripfeedTransferEvents-Ereignisse.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.GuidAttribute("CFF69639-6C9E-4A87-8F4A-896848E5EFC1")]
    public interface IDDripfeedTransferEvents {
        
        /// <summary>
        /// The runtime calls this dispinterface through IDispatch::Invoke by DispId, so the DispId,
        /// not the member order, picks the method that receives a callback, and renumbering would
        /// misroute events. progression and errorCode are 16-bit, and the matching delegate further
        /// down must keep the same types.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void ActivateStatus(
                    [System.Runtime.InteropServices.In()] short progression, 
                    [System.Runtime.InteropServices.In()] short errorCode);
        
        /// <summary>
        /// bytes is a signed 32-bit value, so it cannot represent a count above int.MaxValue.
        /// errorCode and errorSequence arrive in the same callback, so a sink can read both at
        /// once.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void TransferStatus(
                    [System.Runtime.InteropServices.In()] int bytes, 
                    [System.Runtime.InteropServices.In()] short errorCode, 
                    [System.Runtime.InteropServices.In()] short errorSequence);
        
        /// <summary>
        /// Carries only an error code and no byte count, so a sink that needs a total must keep it
        /// from earlier TransferStatus calls.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void TransferFinished([System.Runtime.InteropServices.In()] short errorCode);
        
        /// <summary>
        /// Like TransferFinished, this reports a single short error code.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void DeactivateStatus([System.Runtime.InteropServices.In()] short errorCode);
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die Schnittstellenf&#252;nktionen.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("2FB79F3E-0F50-4644-AC71-29BB789B411F")]
    public interface IDDripfeedTransfer {
        
        /// <summary>
        /// IDDripfeedTransfer has no InterfaceTypeAttribute, so the runtime treats it as dual.
        /// Early-bound calls use vtable slots in declaration order and late-bound calls use the
        /// DispIds, so both the order and the numbers must match the server. Activate passes the
        /// program number as a double and the file name as a BSTR, and its short result is a status
        /// code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short Activate(
                    [System.Runtime.InteropServices.In()] double dProgNumber, 
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string sFilename);
        
        /// <summary>
        /// The event interface has a DeactivateStatus callback that reports a short error code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        short Deactivate();
        
        /// <summary>
        /// The bool result is marshalled from a COM VARIANT_BOOL by default and reaches the caller
        /// as true or false.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        bool IsActivate();
        
        /// <summary>
        /// StartTransfer and CancelTransfer take no arguments and return only a short status. Byte
        /// counts appear in TransferStatus and the closing error code in TransferFinished.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        short StartTransfer();
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        short CancelTransfer();
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        bool IsTransferStarted();
        
        /// <summary>
        /// The returned BSTR is converted into a managed string, and a null BSTR becomes null, so
        /// callers should check for null before using the name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetActivatedFileName();
        
        /// <summary>
        /// Returns a double, the same type that Activate and Activate2 accept, so it compares with
        /// the value passed in without conversion.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        double GetActivatedFileNumber();
        
        /// <summary>
        /// groupManagerHandle is a 32-bit int. Every command interface in this file has an Init
        /// taking this parameter, and the oscilloscope's Init adds a drive address.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        short Init([System.Runtime.InteropServices.In()] int groupManagerHandle);
        
        /// <summary>
        /// PushStringBuffer returns nothing, so the caller learns no outcome from it.
        /// PushStringBuffer2 adds a short EndOfFile flag and returns a short status, so the caller
        /// can mark the last chunk and check the result.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void PushStringBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string lines);
        
        /// <summary>
        /// Both lines and EndOfFile are in-only, so any change the server makes to them is not
        /// copied back.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        short PushStringBuffer2(
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string lines, 
                    [System.Runtime.InteropServices.In()] short EndOfFile);
        
        /// <summary>
        /// Takes the same program number and file name as Activate, plus a short iHidden flag.
        /// DispId 14 comes after all the earlier ids, so adding it shifted none of them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        short Activate2(
                    [System.Runtime.InteropServices.In()] double dProgNumber, 
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string sFilename, 
                    [System.Runtime.InteropServices.In()] short iHidden);
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die DDriveFunctionsEvents-Ereignisse.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.GuidAttribute("D35AC6AF-DBFA-4F30-A11E-B2D5A11D9E0D")]
    public interface IDDriveFunctionsEvents {
        
        /// <summary>
        /// Most callbacks here carry lHandle, nDrive and a 32-bit nerrorCode.
        /// AbsolutePositionWritten has no nDrive, so a sink that needs the drive must remember the
        /// one it passed to WriteAbsolutePosition, keyed by lHandle.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void AbsolutePositionWritten(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
        
        /// <summary>
        /// TorqueDisabled, ReferenceDisabled, HaltRunChanged and ServoControlledAxisDisabled share
        /// one shape and mirror commands in IDDriveFunctions. The error code here is an int, while
        /// those commands return a short.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void TorqueDisabled(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
        
        /// <summary>
        /// Has the same parameters as TorqueDisabled, so only the DispId tells the two callbacks
        /// apart.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void ReferenceDisabled(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
        
        /// <summary>
        /// Reports with the same lHandle, nDrive and nerrorCode shape as the other drive callbacks.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void HaltRunChanged(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
        
        /// <summary>
        /// Has the same parameter layout as ReferenceDisabled. Its DispId is 5.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void ServoControlledAxisDisabled(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
        
        /// <summary>
        /// Carries only lHandle, with no drive and no error code, so the handle is the only way to
        /// tell which request it concerns.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void ChangeStatusAllAssignedDriveCompleted([System.Runtime.InteropServices.In()] int lHandle);
        
        /// <summary>
        /// values arrives as a VARIANT (UnmanagedType.Struct) and is exposed as object. Its runtime
        /// type depends on what the server packs, so a sink must test the type before casting.
        /// Despite its different name, errorCode is an int like nerrorCode.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void EPSMTypeRead(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object values, 
                    [System.Runtime.InteropServices.In()] int errorCode);
        
        /// <summary>
        /// Mirrors EPSMCommand and carries no data besides the error code.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void EPSMCommandCompleted(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
        
        /// <summary>
        /// Reports only the outcome for the drive. The nNotHomed value that was written is not
        /// echoed back.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void WriteAxisHomeStatusCompleted(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
        
        /// <summary>
        /// Has the same parameter layout as WriteAxisHomeStatusCompleted, under DispId 10.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void WriteSuspendCncControlCompleted(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] int nerrorCode);
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die Schnittstellenf&#252;nktionen.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("03AFBD88-BC57-429D-B183-F2548C0A750A")]
    public interface IDDriveFunctions {
        
        /// <summary>
        /// IDDriveFunctions is a dual interface like IDDripfeedTransfer, so its member order
        /// defines vtable slots and must not change. Its DispIds start at 2, and every command
        /// returns a short status.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        short Init([System.Runtime.InteropServices.In()] int groupManagerHandle);
        
        /// <summary>
        /// Takes only a handle and a drive. AbsolutePositionWritten reports the completion with the
        /// same lHandle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short WriteAbsolutePosition(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive);
        
        /// <summary>
        /// nDisable and nAllAssignedMasterSlave are both short flags. DisableReference,
        /// ChangeHaltRun, DisableServoControlledAxis, WriteAxisHomeStatus and
        /// WriteSuspendCncControl use the same four-parameter layout, differing only in the name of
        /// the third flag.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        short DisableTorque(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] short nDisable, 
                    [System.Runtime.InteropServices.In()] short nAllAssignedMasterSlave);
        
        /// <summary>
        /// ReferenceDisabled carries the matching completion, with an int error code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        short DisableReference(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] short nDisable, 
                    [System.Runtime.InteropServices.In()] short nAllAssignedMasterSlave);
        
        /// <summary>
        /// The third parameter is nRun here instead of nDisable. HaltRunChanged reports the
        /// completion.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        short ChangeHaltRun(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] short nRun, 
                    [System.Runtime.InteropServices.In()] short nAllAssignedMasterSlave);
        
        /// <summary>
        /// Has the same layout as DisableTorque. ServoControlledAxisDisabled reports the
        /// completion.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        short DisableServoControlledAxis(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] short nDisable, 
                    [System.Runtime.InteropServices.In()] short nAllAssignedMasterSlave);
        
        /// <summary>
        /// Returns only a status. The EPSM type values themselves arrive as the VARIANT in
        /// EPSMTypeRead.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        short ReadEPSMType(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive);
        
        /// <summary>
        /// Takes no command data beyond handle and drive. EPSMCommandCompleted reports the result.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        short EPSMCommand(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive);
        
        /// <summary>
        /// nNotHomed is the value written for the drive, a short like the other flags.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        short WriteAxisHomeStatus(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] short nNotHomed, 
                    [System.Runtime.InteropServices.In()] short nAllAssignedMasterSlave);
        
        /// <summary>
        /// nStatus is the third short flag. WriteSuspendCncControlCompleted reports the outcome.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        short WriteSuspendCncControl(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] short nStatus, 
                    [System.Runtime.InteropServices.In()] short nAllAssignedMasterSlave);
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die DDriveHistoryEvents-Ereignisse.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.GuidAttribute("067668EF-F41A-4205-ABEA-24500B68EDDB")]
    public interface IDDriveHistoryEvents {
        
        /// <summary>
        /// vtArrayValues is a VARIANT exposed as object, and nError is a short. The error codes in
        /// IDDriveFunctionsEvents are ints, so handlers for the two interfaces cannot share one
        /// delegate type.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void HistoryRead(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive, 
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues, 
                    [System.Runtime.InteropServices.In()] short nError);
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die Schnittstellenf&#252;nktionen.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("C045A9AC-FF33-4E4A-9A20-D0C8CAD0AD5C")]
    public interface IDDriveHistory {
        
        /// <summary>
        /// Like the other command interfaces, this is a dual interface with DispIds starting at 2.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        short Init([System.Runtime.InteropServices.In()] int groupManagerHandle);
        
        /// <summary>
        /// Read returns a short status at once. HistoryRead delivers the data with the same lHandle
        /// and nDrive.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short Read(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] short nDrive);
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die DDriveMemoryEvents-Ereignisse.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.GuidAttribute("88633A83-306F-423B-9ACC-2747B2277530")]
    public interface IDDriveMemoryEvents {
        
        /// <summary>
        /// Memory events are keyed by a short id, the same parameter that ReadOnce and Read take,
        /// rather than by an lHandle. buffer is a VARIANT exposed as object.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void MemoryRead(
                    [System.Runtime.InteropServices.In()] short id, 
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object buffer);
        
        /// <summary>
        /// indexArray and valueArray arrive as two separate VARIANTs, and these declarations do not
        /// tie their types or lengths together.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void MemoryValueChanged(
                    [System.Runtime.InteropServices.In()] short id, 
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object indexArray, 
                    [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object valueArray);
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die Schnittstellenf&#252;nktionen.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("0E2A99D1-49D4-4576-8B48-AFD4FF1AAF9A")]
    public interface IDDriveMemory {
        
        /// <summary>
        /// This Init has DispId 3, while the history and function interfaces use 2, so each
        /// interface's numbers must be checked on their own.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short Init([System.Runtime.InteropServices.In()] int groupManagerHandle);
        
        /// <summary>
        /// All four parameters are shorts, so addresses and counts above 32767 cannot be passed.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        short ReadOnce(
                    [System.Runtime.InteropServices.In()] short id, 
                    [System.Runtime.InteropServices.In()] short driveAddress, 
                    [System.Runtime.InteropServices.In()] short memoryAddress, 
                    [System.Runtime.InteropServices.In()] short Numbers);
        
        /// <summary>
        /// Takes exactly the same parameters as ReadOnce, so only the method chosen tells the two
        /// requests apart.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        short Read(
                    [System.Runtime.InteropServices.In()] short id, 
                    [System.Runtime.InteropServices.In()] short driveAddress, 
                    [System.Runtime.InteropServices.In()] short memoryAddress, 
                    [System.Runtime.InteropServices.In()] short Numbers);
        
        /// <summary>
        /// Close and FireAll take no arguments and return nothing, so the caller gets no status
        /// from either.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void Close();
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void FireAll();
    }
    
    /// <summary>
    /// Obligatorische Schnittstelle für den Zugriff auf die Schnittstellenf&#252;nktionen.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("B595CF23-107D-4EFF-AF17-597583803E45")]
    public interface IDDriveOscilloscope {
        
        /// <summary>
        /// Unlike the other Init methods, this one also takes a drive address, and later calls take
        /// only lHandle. No event interface for the oscilloscope is declared in this file.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short Init(
                    [System.Runtime.InteropServices.In()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.In()] short driveAdr);
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Close();
        
        /// <summary>
        /// The sampling and recording calls return an int status, not the short used by the other
        /// command interfaces.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        int SamplingStart([System.Runtime.InteropServices.In()] int lHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        int SamplingStop([System.Runtime.InteropServices.In()] int lHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        int RecordingStart([System.Runtime.InteropServices.In()] int lHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        int RecordingStop([System.Runtime.InteropServices.In()] int lHandle);
        
        /// <summary>
        /// The ushort parameters accept 0 to 65535 and TriggerParameter accepts 0 to 255, while
        /// MP32Bits and NumberOfPoints are signed shorts limited to 32767. The eleven parameters
        /// map positionally onto the COM signature, so their order must not change.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        int ConfigSetup(
                    [System.Runtime.InteropServices.In()] int lHandle, 
                    [System.Runtime.InteropServices.In()] ushort SampleTime, 
                    [System.Runtime.InteropServices.In()] ushort DelayTime, 
                    [System.Runtime.InteropServices.In()] ushort TriggerMPNumber, 
                    [System.Runtime.InteropServices.In()] byte TriggerParameter, 
                    [System.Runtime.InteropServices.In()] double ThresholdValue, 
                    [System.Runtime.InteropServices.In()] ushort PostTriggerSample, 
                    [System.Runtime.InteropServices.In()] short MP32Bits, 
                    [System.Runtime.InteropServices.In()] short NumberOfPoints, 
                    [System.Runtime.InteropServices.In()] ushort TraceMPParameterCH1, 
                    [System.Runtime.InteropServices.In()] ushort TraceMPParameterCH2);
        
        /// <summary>
        /// ReadMeasurePointList and ReadConfigSetup take only the handle and, unlike the sampling
        /// calls, return a short.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        short ReadMeasurePointList([System.Runtime.InteropServices.In()] int lHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        short ReadConfigSetup([System.Runtime.InteropServices.In()] int lHandle);
    }
    
    /// <summary>
    /// Each delegate repeats the parameters of one event method and is named
    /// interface_member_EventHandler. ComVisible(false) keeps these delegates from being exposed to
    /// COM. Their parameter types must stay identical to the event method, for example short
    /// errorCode here against int nerrorCode in the drive-function delegates.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDripfeedTransferEvents_ActivateStatusEventHandler(
        [In()] short progression, 
        [In()] short errorCode);
    
    /// <summary>
    /// Matches TransferStatus: an int byte count and two short codes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDripfeedTransferEvents_TransferStatusEventHandler(
        [In()] int bytes, 
        [In()] short errorCode, 
        [In()] short errorSequence);
    
    [ComVisible(false)]
    public delegate void IDDripfeedTransferEvents_TransferFinishedEventHandler([In()] short errorCode);
    
    [ComVisible(false)]
    public delegate void IDDripfeedTransferEvents_DeactivateStatusEventHandler([In()] short errorCode);
    
    /// <summary>
    /// Has two parameters only, because AbsolutePositionWritten has no nDrive.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_AbsolutePositionWrittenEventHandler(
        [In()] int lHandle, 
        [In()] int nerrorCode);
    
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_TorqueDisabledEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] int nerrorCode);
    
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_ReferenceDisabledEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] int nerrorCode);
    
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_HaltRunChangedEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] int nerrorCode);
    
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_ServoControlledAxisDisabledEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] int nerrorCode);
    
    /// <summary>
    /// Takes only lHandle, like ChangeStatusAllAssignedDriveCompleted.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_ChangeStatusAllAssignedDriveCompletedEventHandler([In()] int lHandle);
    
    /// <summary>
    /// Keeps MarshalAs(UnmanagedType.Struct) so values stays a VARIANT-backed object, as in
    /// EPSMTypeRead.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_EPSMTypeReadEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] [MarshalAs(UnmanagedType.Struct)] object values, 
        [In()] int errorCode);
    
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_EPSMCommandCompletedEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] int nerrorCode);
    
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_WriteAxisHomeStatusCompletedEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] int nerrorCode);
    
    [ComVisible(false)]
    public delegate void IDDriveFunctionsEvents_WriteSuspendCncControlCompletedEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] int nerrorCode);
    
    /// <summary>
    /// nError is a short here, matching HistoryRead rather than the int error codes of the
    /// drive-function delegates.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveHistoryEvents_HistoryReadEventHandler(
        [In()] int lHandle, 
        [In()] short nDrive, 
        [In()] [MarshalAs(UnmanagedType.Struct)] object vtArrayValues, 
        [In()] short nError);
    
    /// <summary>
    /// Has id and a VARIANT buffer, with no error parameter.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveMemoryEvents_MemoryReadEventHandler(
        [In()] short id, 
        [In()] [MarshalAs(UnmanagedType.Struct)] object buffer);
    
    /// <summary>
    /// Keeps both arrays as separate VARIANT-backed objects, in the same order as
    /// MemoryValueChanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveMemoryEvents_MemoryValueChangedEventHandler(
        [In()] short id, 
        [In()] [MarshalAs(UnmanagedType.Struct)] object indexArray, 
        [In()] [MarshalAs(UnmanagedType.Struct)] object valueArray);
}
