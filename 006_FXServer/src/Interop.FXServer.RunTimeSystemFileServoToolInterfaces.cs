/*
 * Declares managed COM interop definitions for server objects that handle run-time file and
 * directory operations, servo-controlled axis values, tool correction data and tool management.
 * Callers use the dual command interfaces, many of whose methods return a short status. Results
 * and changes come back through the dispatch-only event interfaces. Their methods report an int
 * handle plus an error or state code, or deliver data as VARIANTs. The delegate types copy
 * individual event signatures so managed handlers can be attached. Every type here is only a
 * declaration; the behaviour lives in the COM server the GUIDs identify.
 */
namespace FXServer {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Event interface for file and directory operations. InterfaceType 2 is
    /// ComInterfaceType.InterfaceIsIDispatch, so the server calls these methods through IDispatch
    /// by DispId alone. The DispId values, not the member order, must match the server's.
    /// Renumbering one routes that event to a different method.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(4096)))]
    [Guid("00ADDC89-E524-4C36-950E-31C4768500D9")]
    [InterfaceType(((short)(2)))]
    public interface IDRunTimeSystemFileEvents {
        
        /// <summary>
        /// Reports the end of a download with a handle and a state value rather than an error code;
        /// the meaning of the state values is not defined by this declaration.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void DownloadFileFinished([In()] int lHandle, [In()] int state);
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void UploadFileFinished([In()] int lHandle, [In()] int state);
        
        /// <summary>
        /// Entry is marshalled from a BSTR to a string. isFile is a 16-bit short, not a bool, so a
        /// handler tests it as a number; the values the server uses for it are not fixed here.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void DirectoryEntry([In()] int lHandle, [In(), MarshalAs(UnmanagedType.BStr)] string Entry, [In()] short isFile);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void DirectoryCreated([In()] int lHandle, [In()] int errorCode);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void DirectoryRenamed([In()] int lHandle, [In()] int errorCode);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void DirectoryDeleted([In()] int lHandle, [In()] int errorCode);
        
        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void FileRenamed([In()] int lHandle, [In()] int errorCode);
        
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void FileDeleted([In()] int lHandle, [In()] int errorCode);
        
        /// <summary>
        /// Unlike the neighbouring directory events, errorCode here is a short, and its delegate
        /// below matches that; a handler written with an int parameter will not bind to that
        /// delegate.
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void DirectoryReaded([In()] int lHandle, [In()] short errorCode);
        
        /// <summary>
        /// Delivers one text entry per call as a BSTR marshalled to string, together with the int
        /// handle.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void SysFileMapEntry([In()] int lHandle, [In(), MarshalAs(UnmanagedType.BStr)] string Entry);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void SysFileMapRead([In()] int lHandle, [In()] int errorCode);
    }
    
    /// <summary>
    /// Each delegate repeats one event method's parameter list exactly, including the int or short
    /// type of the code, so a managed handler with that signature can be attached.
    /// ComVisible(false) keeps these delegate types out of any type library exported from this
    /// assembly.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_DirectoryCreatedEventHandler([In()] int lHandle, [In()] int errorCode);

    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_DirectoryDeletedEventHandler([In()] int lHandle, [In()] int errorCode);
    
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_DirectoryReadedEventHandler([In()] int lHandle, [In()] short errorCode);
    
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_DirectoryRenamedEventHandler([In()] int lHandle, [In()] int errorCode);
    
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_DownloadFileFinishedEventHandler([In()] int lHandle, [In()] int state);

    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_FileDeletedEventHandler([In()] int lHandle, [In()] int errorCode);
    
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_FileRenamedEventHandler([In()] int lHandle, [In()] int errorCode);
    
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_SysFileMapReadEventHandler([In()] int lHandle, [In()] int errorCode);
    
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_UploadFileFinishedEventHandler([In()] int lHandle, [In()] int state);

    /// <summary>
    /// Command interface for an axis object. With no InterfaceType attribute, the interop default
    /// is a dual interface, so calls can bind through the vtable. The members must therefore stay
    /// in the server's slot order; reordering or inserting one makes calls land in the wrong slot.
    /// These methods lack PreserveSig, so a failed HRESULT is raised as an exception and the short
    /// result is the method's return value.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(4288)))]
    [Guid("CCFDD061-269B-47E5-BF3F-14C551157270")]
    public interface IDServoControlledAxis {
        
        /// <summary>
        /// Init, ReadOnce and Write each take the same int groupManagerHandle parameter, passed by
        /// value.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In()] int groupManagerHandle);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short ReadOnce([In()] int lHandle, [In()] int groupManagerHandle);
        
        /// <summary>
        /// values is marshalled as a VARIANT, so the object passed must be something the interop
        /// marshaller can convert, such as a boxed number, string or array. lHandle is the same int
        /// type that the Written event reports.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short Write([In()] int lHandle, [In()] int groupManagerHandle, [In(), MarshalAs(UnmanagedType.Struct)] object values);
    }
    
    /// <summary>
    /// Dispatch-only events for the axis. ValueChanged and ReadOnceValue hand their data over as
    /// VARIANTs converted to object, so handlers must cast them to the type the server actually
    /// sends.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(4096)))]
    [Guid("9C6D6564-D10C-4622-8712-3FE88BBC58EB")]
    [InterfaceType(((short)(2)))]
    public interface IDServoControlledAxisEvents {
        
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ValueChanged([In(), MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In(), MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ReadOnceValue([In()] int lHandle, [In(), MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        
        /// <summary>
        /// Reports an outcome for an int handle, the same type Write accepts; of these three
        /// events, only this one has a delegate type below.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void Written([In()] int lHandle, [In()] int errorCode);
    }
    
    [ComVisible(false)]
    public delegate void IDServoControlledAxisEvents_WrittenEventHandler([In()] int lHandle, [In()] int errorCode);
    
    /// <summary>
    /// Dual command interface for tool data, under the same slot-order rule as the axis interface.
    /// Close is DispId 7 here but 4 on the axis interface, so DispIds cannot be copied between
    /// interfaces.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(4288)))]
    [Guid("862D2F0B-D8CE-4BBB-B20F-E9EA5622C918")]
    public interface IDTool {
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In()] int groupManagerHandle);
        
        /// <summary>
        /// Takes the first and last tool numbers as shorts, which limits them to the 16-bit signed
        /// range on the managed side.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short SetToolRange([In()] short nFirstTool, short nLastTool);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
        
        /// <summary>
        /// Integer form of the correction write: lengths and radii travel as int. WriteToolCorr2
        /// carries the same parameters in the same order as doubles. nHandle comes last and has the
        /// same int type as the handle ToolDataWritten reports.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short WriteToolCorr([In()] short nNumber, [In()] int nLength_X, [In()] int nTipRadius_Z, [In()] int nRadius, [In()] int nDLength_X, [In()] int nDTipRadius_Z, [In()] short nDirection, [In()] short nType, [In()] int nH, [In()] short nFlag, [In()] int nHandle);
        
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        
        /// <summary>
        /// DNumber, value and Typ are all shorts here; WriteDynToolCorr2 differs only in taking
        /// value as a double.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short WriteDynToolCorr([In()] short DNumber, [In()] short value, [In()] short Typ, [In()] short nFlag, [In()] int nHandle);
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short WriteToolCorr2([In()] short nNumber, [In()] double nLength_X, [In()] double nTipRadius_Z, [In()] double nRadius, [In()] double nDLength_X, [In()] double nDTipRadius_Z, [In()] short nDirection, [In()] short nType, [In()] int nH, [In()] short nFlag, [In()] int nHandle);
        
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short WriteDynToolCorr2([In()] short DNumber, [In()] double value, [In()] short Typ, [In()] short nFlag, [In()] int nHandle);
        
        /// <summary>
        /// Argument order differs from WriteToolCorr2: nHandle and nFlag come first rather than
        /// last. They are followed by the same correction fields, then the life and speed limits,
        /// with LifeType as a single byte. A swap between two positions of the same type still
        /// compiles, so callers must follow this order.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short WriteToolManagerToolCorr([In()] int nHandle, [In()] short nFlag, [In()] short nNumber, [In()] double nLength_X, [In()] double nTipRadius_Z, [In()] double nRadius, [In()] double nDLength_X, [In()] double nDTipRadius_Z, [In()] short nDirection, [In()] short nType, [In()] int nH, [In()] double LifeWarning, [In()] double LifeError, [In()] int LifeValue, [In()] int MaxSpeedS, [In()] int MaxSpeedF, [In()] byte LifeType);
    }
    
    /// <summary>
    /// Dispatch-only tool events. The two data-changed events deliver index and value VARIANTs,
    /// while the three written events report an int handle and a short code.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(4096)))]
    [Guid("349F06B4-3A7F-4CEA-9DD3-343166908699")]
    [InterfaceType(((short)(2)))]
    public interface IDToolEvents {
        
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ToolDataChanged([In(), MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In(), MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ToolDataWritten([In()] int nHandle, [In()] short nerrorCode);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void DynamicToolDataWritten([In()] int Handle, [In()] short errorCode);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ToolManagerDataChanged([In(), MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In(), MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ToolManagerToolWritten([In()] int nHandle, [In()] short nerrorCode);
    }

    /// <summary>
    /// These delegates copy the write-completion events above, keeping the short error code those
    /// events use.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDToolEvents_DynamicToolDataWrittenEventHandler([In()] int Handle, [In()] short errorCode);
    [ComVisible(false)]
    public delegate void IDToolEvents_ToolDataWrittenEventHandler([In()] int nHandle, [In()] short nerrorCode);
    [ComVisible(false)]
    public delegate void IDToolEvents_ToolManagerToolWrittenEventHandler([In()] int nHandle, [In()] short nerrorCode);

    /// <summary>
    /// Dual command interface for magazines and spindle corrections; unlike IDTool, it numbers Init
    /// as DispId 1. Pocket, position and status arguments are ushort and tool numbers are uint, so
    /// negative values cannot be passed and int values need explicit casts.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(4288)))]
    [Guid("628B8869-4DDF-4502-AD7B-233DEB9EBA34")]
    public interface IDToolManagement {
        
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short Init([In()] int groupManagerHandle);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short LoadTool([In()] int lHandle, [In()] ushort PocketDest, [In()] ushort PocketPos, [In()] uint TNumber, [In()] uint DuploNumber);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short UnLoadTool([In()] int lHandle, [In()] ushort PocketDest, [In()] ushort PocketPos);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Close();
        
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void FireAll();
        
        /// <summary>
        /// Returns an int rather than the short status most other methods here return.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetMagazinSize([In()] ushort PocketDest);
        
        /// <summary>
        /// Has no handle parameter, unlike the write methods. CloseReadSpindleCorrection is
        /// declared as a separate call with no arguments.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short ReadSpindleCorrection([In()] short spindleAdr, [In()] short nFirstCorrection, [In()] short nLastCorrection);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void CloseReadSpindleCorrection();
        
        /// <summary>
        /// Same field layout as IDTool.WriteToolManagerToolCorr, except that spindleAdr takes the
        /// place nFlag holds there. Both are short, so passing one for the other compiles.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short WriteSpindleCorrection([In()] int nHandle, [In()] short spindleAdr, [In()] short nNumber, [In()] double nLength_X, [In()] double nTipRadius_Z, [In()] double nRadius, [In()] double nDLength_X, [In()] double nDTipRadius_Z, [In()] short nDirection, [In()] short nType, [In()] int nH, [In()] double LifeWarning, [In()] double LifeError, [In()] int LifeValue, [In()] int MaxSpeedS, [In()] int MaxSpeedF, [In()] byte LifeType);
        
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short WriteSpindleDynToolCorr([In()] int nHandle, [In()] short spindleAdr, [In()] short DNumber, [In()] double value, [In()] short Typ);
        
        /// <summary>
        /// All three location and status values are ushort; ToolStatusChanged carries an int handle
        /// and a short code.
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short ChangeToolStatus([In()] int nHandle, [In()] ushort PocketDest, [In()] ushort PocketPlace, [In()] ushort newStatus);
    }
    
    /// <summary>
    /// Dispatch-only tool management events. ToolLoaded and ToolUnLoaded report int error codes,
    /// while the spindle and status events use short, so each handler signature must follow its
    /// event exactly.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(4096)))]
    [Guid("2A64746E-8B61-4354-8515-CC74C000BD6E")]
    [InterfaceType(((short)(2)))]
    public interface IDToolManagementEvents {
        
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ToolLoaded([In()] int lHandle, [In()] int errorCode);
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void ToolUnLoaded([In()] int lHandle, [In()] int errorCode);
        
        /// <summary>
        /// indexArray and valueArray arrive as VARIANTs converted to object; their element types
        /// depend on the server, and the handler must cast them.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void MagazinDataChanged([In(), MarshalAs(UnmanagedType.Struct)] object indexArray, [In(), MarshalAs(UnmanagedType.Struct)] object valueArray);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void SpindleCorrectionChanged([In(), MarshalAs(UnmanagedType.Struct)] object indexArray, [In(), MarshalAs(UnmanagedType.Struct)] object valueArray);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void SpindleCorrectionWritten([In()] int lHandle, [In()] short errorCode);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.InternalCall)]
        void SpindleDynToolCorrWritten([In()] int lHandle, [In()] short errorCode);

        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ToolStatusChanged([In()] int nHandle, [In()] short errorCode);
    }

    /// <summary>
    /// Delegates for the two spindle write events, using the same short code type as those events.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDToolManagementEvents_SpindleCorrectionWrittenEventHandler([In()] int lHandle, [In()] short errorCode);
    [ComVisible(false)]
    public delegate void IDToolManagementEvents_SpindleDynToolCorrWrittenEventHandler([In()] int lHandle, [In()] short errorCode);
}
