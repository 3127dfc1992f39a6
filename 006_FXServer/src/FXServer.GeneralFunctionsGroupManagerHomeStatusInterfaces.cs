/*
 * Declares the COM interop surface through which managed code talks to a CNC server: event
 * interfaces the server calls back into, typed delegates for handling those callbacks, a group
 * manager interface, and a home status component. The event interfaces are IDispatch-only, so the
 * server reaches their members by DispId alone. IDGroupManager and IDHomeStatus are dual
 * interfaces, so early-bound calls go through vtable slots in declaration order. Several
 * IDHomeStatus methods take a groupManagerHandle, which ties that component to a group manager's
 * handle value.
 */
namespace FXServer
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Reflection;
    using System.Runtime.InteropServices;

    /// <summary>
    /// InterfaceType 2 is ComInterfaceType.InterfaceIsIDispatch, and TypeLibType 0x1000 is
    /// TypeLibTypeFlags.FDispatchable. The source calls these members through IDispatch::Invoke by
    /// DispId, so the DispId picks the method that receives an event, not declaration order.
    /// Changing a DispId sends that event to a different member or drops it.
    /// </summary>
    [ComImport, Guid("6F7B48B9-34AA-4D91-B00F-8BF68D01097C"), TypeLibType((short) 0x1000), InterfaceType((short) 2)]
    public interface IDGeneralFunctionsEvents
    {
        /// <summary>
        /// DispIds run without a gap from 1 to 0x2a (42), in a mix of hex and decimal. 30 is 0x1e
        /// and 40 is 0x28, so a renumbering in either base must keep that sequence.
        /// </summary>
        [DispId(1)]
        void JogIncrementWritten([In] short errorCode);
        [DispId(2)]
        void CncModeWritten([In] short errorCode);
        [DispId(3)]
        void VariableWritten([In] short errorCode);
        [DispId(4)]
        void OnCncStart([In] short errorCode);
        [DispId(5)]
        void OnCncStop([In] short errorCode);
        [DispId(6)]
        void OnCncReset([In] short errorCode);
        [DispId(7)]
        void ProgramActivated([In] short nerrorCode);
        /// <summary>
        /// The only member with a text argument: sError arrives as a BSTR and is marshaled to a
        /// managed string, followed by two shorts instead of an errorCode.
        /// </summary>
        [DispId(8)]
        void GlobalErrorHandler([MarshalAs(UnmanagedType.BStr), In] string sError, [In] short nTextNumber, [In] short nCncNumber);
        [DispId(9)]
        void OnCncStartIndepChannel([In] short errorCode);
        [DispId(10)]
        void OnCncStopIndepChannel([In] short errorCode);
        [DispId(11)]
        void OnCncResetIndepChannel([In] short errorCode);
        [DispId(12)]
        void OnCncEmcyRetract([In] short errorCode);
        [DispId(13)]
        void OnCncEmcyRetractIndepChannel([In] short errorCode);
        [DispId(14)]
        void OnCncSkip([In] short errorCode);
        [DispId(15)]
        void OnCncSkipIndepChannel([In] short errorCode);
        [DispId(0x10)]
        void OnCncM01([In] short errorCode);
        [DispId(0x11)]
        void OnCncM01IndepChannel([In] short errorCode);
        [DispId(0x12)]
        void OnCncAxisRecall([In] short errorCode);
        [DispId(0x13)]
        void OnCncAxisRecallIndepChannel([In] short errorCode);
        [DispId(0x14)]
        void OnCncCancelLagError([In] short errorCode);
        /// <summary>
        /// From here to 0x27 each member mirrors one of DispIds 1 to 0x14 with an int lHandle added
        /// ahead of errorCode. For example, 0x15 pairs with 1 and 0x27 with 0x14.
        /// GlobalErrorHandler is the one member with no such twin.
        /// </summary>
        [DispId(0x15)]
        void JogIncrementWritten2([In] int lHandle, [In] short errorCode);
        [DispId(0x16)]
        void CncModeWritten2([In] int lHandle, [In] short errorCode);
        [DispId(0x17)]
        void VariableWritten2([In] int lHandle, [In] short errorCode);
        [DispId(0x18)]
        void OnCncStart2([In] int lHandle, [In] short errorCode);
        [DispId(0x19)]
        void OnCncStop2([In] int lHandle, [In] short errorCode);
        [DispId(0x1a)]
        void OnCncReset2([In] int lHandle, [In] short errorCode);
        [DispId(0x1b)]
        void ProgramActivated2([In] int lHandle, [In] short errorCode);
        [DispId(0x1c)]
        void OnCncStartIndepChannel2([In] int lHandle, [In] short errorCode);
        [DispId(0x1d)]
        void OnCncStopIndepChannel2([In] int lHandle, [In] short errorCode);
        [DispId(30)]
        void OnCncResetIndepChannel2([In] int lHandle, [In] short errorCode);
        [DispId(0x1f)]
        void OnCncEmcyRetract2([In] int lHandle, [In] short errorCode);
        [DispId(0x20)]
        void OnCncEmcyRetractIndepChannel2([In] int lHandle, [In] short errorCode);
        [DispId(0x21)]
        void OnCncSkip2([In] int lHandle, [In] short errorCode);
        [DispId(0x22)]
        void OnCncSkipIndepChannel2([In] int lHandle, [In] short errorCode);
        [DispId(0x23)]
        void OnCncM012([In] int lHandle, [In] short errorCode);
        [DispId(0x24)]
        void OnCncM01IndepChannel2([In] int lHandle, [In] short errorCode);
        [DispId(0x25)]
        void OnCncAxisRecall2([In] int lHandle, [In] short errorCode);
        [DispId(0x26)]
        void OnCncAxisRecallIndepChannel2([In] int lHandle, [In] short errorCode);
        [DispId(0x27)]
        void OnCncCancelLagError2([In] int lHandle, [In] short errorCode);
        /// <summary>
        /// DispIds 40 to 0x2a exist only in the lHandle form and have no single-argument
        /// counterpart.
        /// </summary>
        [DispId(40)]
        void OnSkipLevelWritten([In] int lHandle, [In] short errorCode);
        [DispId(0x29)]
        void OnCncResetCompleted([In] int lHandle, [In] short errorCode);
        [DispId(0x2a)]
        void OnCncResetIndepChannelCompleted([In] int lHandle, [In] short errorCode);
    }

    /// <summary>
    /// Each of the 42 event members has one delegate named
    /// IDGeneralFunctionsEvents_&lt;member&gt;EventHandler with the same parameter list and
    /// marshaling, so a handler of that type can receive the event. ComVisible(false) keeps the
    /// delegates out of COM type export. They are ordered alphabetically, not by DispId.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_CncModeWritten2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_CncModeWrittenEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler([MarshalAs(UnmanagedType.BStr), In] string sError, [In] short nTextNumber, [In] short nCncNumber);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_JogIncrementWritten2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncAxisRecall2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncAxisRecallEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannel2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannelEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncCancelLagError2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncCancelLagErrorEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncEmcyRetract2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncEmcyRetractEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannel2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannelEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncM012EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncM01EventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncM01IndepChannel2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncM01IndepChannelEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncReset2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncResetCompletedEventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncResetEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncResetIndepChannel2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncResetIndepChannelCompletedEventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncResetIndepChannelEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncSkip2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncSkipEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncSkipIndepChannel2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncSkipIndepChannelEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStart2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStartEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStartIndepChannel2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStartIndepChannelEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStop2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStopEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStopIndepChannel2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnCncStopIndepChannelEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_OnSkipLevelWrittenEventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_ProgramActivated2EventHandler([In] int lHandle, [In] short errorCode);

    /// <summary>
    /// The parameter name nerrorCode matches the ProgramActivated member it mirrors.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_ProgramActivatedEventHandler([In] short nerrorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_VariableWritten2EventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDGeneralFunctionsEvents_VariableWrittenEventHandler([In] short errorCode);

    /// <summary>
    /// TypeLibType 0x10c0 combines FDispatchable, FNonExtensible and FDual. With no InterfaceType
    /// attribute the runtime treats this as InterfaceIsDual, so early-bound calls use vtable slots
    /// in declaration order, and reordering members calls the wrong COM methods. DefaultMember
    /// names _Handle, which carries DispId 0, the COM default value member.
    /// </summary>
    [ComImport, Guid("CC808E9C-0151-41E0-B622-1157989B6EB4"), TypeLibType((short) 0x10c0), DefaultMember("_Handle")]
    public interface IDGroupManager
    {
        /// <summary>
        /// In a COM interface a bool parameter is marshaled by default as a VARIANT_BOOL, where
        /// true is -1.
        /// </summary>
        [DispId(5)]
        void LockAllEvents([In] bool bLock);
        /// <summary>
        /// PreserveSig is not set, so the runtime returns the COM retval as this short and turns a
        /// failing HRESULT into a thrown exception rather than a return value.
        /// </summary>
        [DispId(6)]
        short FriendlyAttach([In] int groupManagerHandle);
        [DispId(7)]
        short GetCncAddress();
        /// <summary>
        /// The group manager's handle, the default member: each component's Init takes it as
        /// groupManagerHandle.
        /// </summary>
        [DispId(0)]
        int _Handle { [DispId(0)] get; }
    }

    /// <summary>
    /// This interface has the same IDispatch-only shape as IDGeneralFunctionsEvents, so its two
    /// events are matched by DispId 1 and 2.
    /// </summary>
    [ComImport, Guid("AA24DF2D-3BD1-4AFA-A902-0A1D3507BFB7"), TypeLibType((short) 0x1000), InterfaceType((short) 2)]
    public interface IDGroupManagerEvents
    {
        [DispId(1)]
        void ErrorHandler([In, MarshalAs(UnmanagedType.BStr)] string sError, [In] short nTextNumber);
        [DispId(2)]
        void AssignmentChanged([In] short CncNumber, [In] short AxisGroup);
    }

    /// <summary>
    /// Each of these two delegates matches one IDGroupManagerEvents member's parameters and
    /// marshaling, including the BSTR conversion of sError.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDGroupManagerEvents_AssignmentChangedEventHandler([In] short CncNumber, [In] short AxisGroup);
    [ComVisible(false)]
    public delegate void IDGroupManagerEvents_ErrorHandlerEventHandler([In, MarshalAs(UnmanagedType.BStr)] string sError, [In] short nTextNumber);

    /// <summary>
    /// This is a dual interface like IDGroupManager, so the declaration order of its five methods
    /// fixes their vtable slots. Its DispIds 3, 4, 6, 7 and 8 serve late-bound calls.
    /// </summary>
    [ComImport, Guid("6FDF5FC1-BB9D-4EC1-9257-8C90D4FD5F31"), TypeLibType((short) 0x10c0)]
    public interface IDHomeStatus
    {
        [DispId(3)]
        short Init([In] int groupManagerHandle);
        [DispId(4)]
        void Close();
        [DispId(6)]
        short ReadOnce([In] int lHandle, [In] int groupManagerHandle);
        /// <summary>
        /// UnmanagedType.Struct on an object parameter marshals it as a VARIANT, so the runtime
        /// converts values by its managed type before the call.
        /// </summary>
        [DispId(7)]
        short Write([In] int lHandle, [In] int groupManagerHandle, [In, MarshalAs(UnmanagedType.Struct)] object values);
        [DispId(8)]
        void FireAll();
    }
}
