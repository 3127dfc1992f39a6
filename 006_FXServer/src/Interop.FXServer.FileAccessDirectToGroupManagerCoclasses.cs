/*
 * Declares managed wrappers for five COM classes: file access, G functions, M functions, general
 * CNC functions and a group manager. Each class is marked ComImport with a Guid, so constructing
 * it with new asks COM to create the object with that class id. Every method has no managed body,
 * and the runtime forwards each call to the COM object by its DispId. Four classes take an int
 * groupManagerHandle in Init, and DGroupManagerClass exposes a read-only int _Handle and a
 * FriendlyAttach that takes the same kind of handle. Commands return a short or nothing, and each
 * class raises events through the source interface named in its ComSourceInterfaces attribute.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Reflection;

namespace FXServer
{
    /// <summary>
    /// ComSourceInterfaces takes a null-separated list of event source interfaces ending in a
    /// double null. Keep the "\0\0" suffix, or the runtime cannot parse the list.
    /// </summary>
    [ComImport, Guid("9ADCA9E9-1A09-405C-BEB2-BCB5B3DCBD36"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("FXServer.IDFileAccessDirectEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DFileAccessDirectClass : IDFileAccessDirect, DFileAccessDirect, IDFileAccessDirectEvents_Event
    {
        /// <summary>
        /// Each extern below has no managed body. InternalCall with MethodCodeType.Runtime makes
        /// the runtime forward the call to the COM object, so the DispId must match the server's
        /// type library exactly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// ReadLines takes id, Address and offset as short, so none of them can exceed 32767.
        /// ReadLines2 widens Address and offset to int, and ReadLines3 also widens id to int.
        /// Numbers stays a short in all three forms.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern short ReadLines([In] short id, [In] double program, [In] short Address, [In] short offset, [In] short Numbers);
        /// <summary>
        /// WriteLine uses the same short id, Address and offset as ReadLines, plus a short mode and
        /// the text. The line string is marshaled as a BSTR, so the managed string is converted to
        /// a COM string for the duration of the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern short WriteLine([In] short id, [In] double program, [In] short Address, [In] short offset, [In] short mode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        /// <summary>
        /// CancelReadLine takes no arguments, so it cannot name which id or program to stop. Its
        /// short return is the only feedback the caller gets.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern short CancelReadLine();
        /// <summary>
        /// zone is a short and the call returns only a short, so no comment text comes back from
        /// this method directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        public virtual extern short ReadPartProgramComment([In] short id, [In] double program, [In] short zone);
        /// <summary>
        /// The argument order matches ReadLines; only the widths of Address and offset change.
        /// Switching a caller to this form means passing int values in the same positions.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern short ReadLines2([In] short id, [In] double program, [In] int Address, [In] int offset, [In] short Numbers);
        /// <summary>
        /// WriteLine2 mirrors ReadLines2: id stays short while Address and offset become int, and
        /// mode and line are unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        public virtual extern short WriteLine2([In] short id, [In] double program, [In] int Address, [In] int offset, [In] short mode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        /// <summary>
        /// ReadPartProgramComment2 differs from ReadPartProgramComment only in taking id as int.
        /// zone stays a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        public virtual extern short ReadPartProgramComment2([In] int id, [In] double program, [In] short zone);
        /// <summary>
        /// ReadLines3 is the all-int addressing form: id, Address and offset are int, and Numbers
        /// remains a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        public virtual extern short ReadLines3([In] int id, [In] double program, [In] int Address, [In] int offset, [In] short Numbers);
        /// <summary>
        /// WriteLine3 is the write counterpart of ReadLines3, taking int id, Address and offset
        /// before the short mode and the BSTR line.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        public virtual extern short WriteLine3([In] int id, [In] double program, [In] int Address, [In] int offset, [In] short mode, [In, MarshalAs(UnmanagedType.BStr)] string line);
        /// <summary>
        /// These events are declared extern like the methods. Adding a handler subscribes through
        /// the IDFileAccessDirectEvents source interface named on the class, so the handler runs
        /// when the COM object raises the matching notification.
        /// </summary>
        public virtual extern event IDFileAccessDirectEvents_LineReadEventHandler LineRead;
        public virtual extern event IDFileAccessDirectEvents_LineWrittenEventHandler LineWritten;
        public virtual extern event IDFileAccessDirectEvents_PartProgramCommentReadedEventHandler PartProgramCommentReaded;
        public virtual extern event IDFileAccessDirectEvents_LineRead3EventHandler LineRead3;
        public virtual extern event IDFileAccessDirectEvents_LineRead2EventHandler LineRead2;
        public virtual extern event IDFileAccessDirectEvents_LineWritten2EventHandler LineWritten2;
        public virtual extern event IDFileAccessDirectEvents_PartProgramCommentReaded2EventHandler PartProgramCommentReaded2;
        public virtual extern event IDFileAccessDirectEvents_PartProgramCommentReaded3EventHandler PartProgramCommentReaded3;
    }
}
namespace FXServer
{
    /// <summary>
    /// DFunctionsGClass has the same shape as DFunctionsMClass: Init, FireAll and Close at DispIds
    /// 3 to 5, plus one change event. Only the Guid and the event source interface differ.
    /// </summary>
    [ComImport, ComSourceInterfaces("FXServer.IDFunctionsGEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("59AFAECE-BF00-48B8-84E9-F2E34322E7C0"), ClassInterface(ClassInterfaceType.None)]
    public class DFunctionsGClass : IDFunctionsG, DFunctionsG, IDFunctionsGEvents_Event
    {
        /// <summary>
        /// Init at DispId 3 takes the int groupManagerHandle and returns a short status. The two
        /// calls after it are void.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// FireAll and Close carry no return code. Call Close after use so that the server side can
        /// release its state before the RCW is released.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void FireAll();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void Close();
        /// <summary>
        /// GFunctionsChanged is the only event of this class and is raised through
        /// IDFunctionsGEvents.
        /// </summary>
        public virtual extern event IDFunctionsGEvents_GFunctionsChangedEventHandler GFunctionsChanged;
    }
}
namespace FXServer
{
    /// <summary>
    /// DFunctionsMClass is the M-function counterpart of DFunctionsGClass, with its own Guid and
    /// the IDFunctionsMEvents source interface.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("CAA19510-575C-407F-8923-0136A9742600"), ComSourceInterfaces("FXServer.IDFunctionsMEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DFunctionsMClass : IDFunctionsM, DFunctionsM, IDFunctionsMEvents_Event
    {
        /// <summary>
        /// Init takes the same int groupManagerHandle as the other classes and returns a short
        /// status.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// FireAll is void, so the caller sees no result from this call. Anything it produces can
        /// only arrive through the event below.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void FireAll();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Close();
        /// <summary>
        /// MFunctionsChanged is the single event of this class.
        /// </summary>
        public virtual extern event IDFunctionsMEvents_MFunctionsChangedEventHandler MFunctionsChanged;
    }
}
namespace FXServer
{
    /// <summary>
    /// DGeneralFunctionsClass holds the handle-less commands at DispIds 4 to 26 (0x1a). The forms
    /// that take an explicit lHandle run from 27 (0x1b) to 48 (0x30), and all of those return a
    /// short.
    /// </summary>
    [ComSourceInterfaces("FXServer.IDGeneralFunctionsEvents\0\0"), ComImport, Guid("715568B9-DD64-4232-90DF-CAB95823BA86"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class DGeneralFunctionsClass : IDGeneralFunctions, DGeneralFunctions, IDGeneralFunctionsEvents_Event
    {
        /// <summary>
        /// The void members here give the caller no status code to check. Any failure can surface
        /// only as a COM exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern void WriteJogIncrement([In] short increment);
        /// <summary>
        /// bIndependentGroup is a short flag, not a bool. ActivateProgram and WriteCncMode2 take
        /// the same flag in the same last position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void WriteCncMode([In] short mode, [In] short bIndependentGroup);
        /// <summary>
        /// Unlike WriteVariable2, this overload can only send a 32-bit integer value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        public virtual extern short WriteVariable([In, MarshalAs(UnmanagedType.BStr)] string szIdentifier, [In] int nValue);
        /// <summary>
        /// Both file names are marshaled as BSTRs. The short return is the only result visible to
        /// the caller.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ConvertBin2Exception([In, MarshalAs(UnmanagedType.BStr)] string szFilenameIn, [In, MarshalAs(UnmanagedType.BStr)] string szFilenameOut);
        /// <summary>
        /// CncStart, CncStop and CncReset are void, unlike their IndepChannel forms, which return a
        /// short.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        public virtual extern void CncStart();
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CncStop();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        public virtual extern void CncReset();
        /// <summary>
        /// bConn is a short, so pass 0 or nonzero rather than a managed bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        public virtual extern void Connect([In] short bConn);
        /// <summary>
        /// nProgram is an int, and the call returns a short. ActivateProgram2 adds lHandle in front
        /// of the same two arguments.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ActivateProgram([In] int nProgram, [In] short bIndependentGroup);
        /// <summary>
        /// DispId values are set per class and do not line up across classes. Init is 2 in
        /// DFileAccessDirectClass, 3 in the two function classes and 13 here, so copy numbers from
        /// the matching class only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// From here to CncCancelLagError, every command takes no arguments and returns a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        public virtual extern short CncStartIndepChannel();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern short CncStopIndepChannel();
        /// <summary>
        /// DispIds mix hex and decimal literals: 0x10 equals 16 and 20 equals 0x14. The sequence
        /// has no gaps, so check any new entry against both forms.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncResetIndepChannel();
        /// <summary>
        /// CncEmcyRetract and CncEmcyRetractIndepChannel follow the same plain and IndepChannel
        /// pairing as start, stop, reset, skip, M01 and axis recall.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern short CncEmcyRetract();
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncEmcyRetractIndepChannel();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x13)]
        public virtual extern short CncSkip();
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncSkipIndepChannel();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
        public virtual extern short CncM01();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
        public virtual extern short CncM01IndepChannel();
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncAxisRecall();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
        public virtual extern short CncAxisRecallIndepChannel();
        /// <summary>
        /// CncCancelLagError at 25 (0x19) has no IndepChannel form, so the next DispId goes to
        /// WriteVariable2.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x19)]
        public virtual extern short CncCancelLagError();
        /// <summary>
        /// vtValue is an object marshaled as a VARIANT (UnmanagedType.Struct), so a boxed int,
        /// double, string and similar types can be sent. A value with no VARIANT mapping fails
        /// during marshaling, before the call reaches the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1a)]
        public virtual extern short WriteVariable2([In, MarshalAs(UnmanagedType.BStr)] string szIdentifier, [In, MarshalAs(UnmanagedType.Struct)] object vtValue);
        /// <summary>
        /// The members from here on take an explicit lHandle as their first argument, while the
        /// unsuffixed forms take none. The unsuffixed void forms return no status, so use these to
        /// get a short result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)]
        public virtual extern short WriteJogIncrement2([In] int lHandle, [In] short increment);
        /// <summary>
        /// WriteCncMode2 returns a short where WriteCncMode is void. Otherwise it takes the same
        /// mode and bIndependentGroup after lHandle.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1c)]
        public virtual extern short WriteCncMode2([In] int lHandle, [In] short mode, [In] short bIndependentGroup);
        /// <summary>
        /// Each command from here to CncCancelLagError2 is the lHandle form of the handle-less
        /// command with the same name, and they keep the same order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1d)]
        public virtual extern short CncStart2([In] int lHandle);
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncStop2([In] int lHandle);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncReset2([In] int lHandle);
        /// <summary>
        /// ActivateProgram2 keeps the argument order of ActivateProgram, with lHandle first.
        /// </summary>
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ActivateProgram2([In] int lHandle, [In] int nProgram, [In] short bIndependentGroup);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x21)]
        public virtual extern short CncStartIndepChannel2([In] int lHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x22)]
        public virtual extern short CncStopIndepChannel2([In] int lHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x23)]
        public virtual extern short CncResetIndepChannel2([In] int lHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x24)]
        public virtual extern short CncEmcyRetract2([In] int lHandle);
        [DispId(0x25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncEmcyRetractIndepChannel2([In] int lHandle);
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncSkip2([In] int lHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x27)]
        public virtual extern short CncSkipIndepChannel2([In] int lHandle);
        /// <summary>
        /// CncM012 is the lHandle form of CncM01, named by appending the same 2 suffix, at DispId
        /// 40 (0x28).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(40)]
        public virtual extern short CncM012([In] int lHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x29)]
        public virtual extern short CncM01IndepChannel2([In] int lHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2a)]
        public virtual extern short CncAxisRecall2([In] int lHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2b)]
        public virtual extern short CncAxisRecallIndepChannel2([In] int lHandle);
        /// <summary>
        /// CncCancelLagError2 at 44 (0x2c) closes the run of handle forms that mirror the
        /// handle-less commands one for one.
        /// </summary>
        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncCancelLagError2([In] int lHandle);
        /// <summary>
        /// This combines WriteVariable2 with an explicit lHandle, so the write does not rely on the
        /// group set by Init.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteVariable3([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szIdentifier, [In, MarshalAs(UnmanagedType.Struct)] object vtValue);
        /// <summary>
        /// lSkipLevel is unsigned, so a negative int cannot be passed without an explicit cast.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2e)]
        public virtual extern short WriteSkipLevel([In] int lHandle, [In] uint lSkipLevel);
        /// <summary>
        /// bEventCompleted is a COM-style short flag passed straight through. Use 0 or nonzero, not
        /// a managed bool.
        /// </summary>
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CncReset3([In] int lHandle, [In] short bEventCompleted);
        /// <summary>
        /// CncResetIndepChannel3 matches CncReset3 for the independent channel and takes the same
        /// short bEventCompleted flag after lHandle.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x30)]
        public virtual extern short CncResetIndepChannel3([In] int lHandle, [In] short bEventCompleted);
        /// <summary>
        /// Event names track the command names. The unsuffixed events match the handle-less
        /// commands, and the names ending in 2 match the lHandle commands.
        /// </summary>
        public virtual extern event IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler JogIncrementWritten;
        public virtual extern event IDGeneralFunctionsEvents_CncModeWrittenEventHandler CncModeWritten;
        public virtual extern event IDGeneralFunctionsEvents_VariableWrittenEventHandler VariableWritten;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStartEventHandler OnCncStart;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStopEventHandler OnCncStop;
        public virtual extern event IDGeneralFunctionsEvents_OnCncResetEventHandler OnCncReset;
        public virtual extern event IDGeneralFunctionsEvents_ProgramActivatedEventHandler ProgramActivated;
        /// <summary>
        /// GlobalErrorHandler has no command of the same name in this class, so it can be raised
        /// without a matching call.
        /// </summary>
        public virtual extern event IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler GlobalErrorHandler;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStartIndepChannelEventHandler OnCncStartIndepChannel;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStopIndepChannelEventHandler OnCncStopIndepChannel;
        public virtual extern event IDGeneralFunctionsEvents_OnCncResetIndepChannelEventHandler OnCncResetIndepChannel;
        public virtual extern event IDGeneralFunctionsEvents_OnCncEmcyRetractEventHandler OnCncEmcyRetract;
        public virtual extern event IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannelEventHandler OnCncEmcyRetractIndepChannel;
        public virtual extern event IDGeneralFunctionsEvents_OnCncSkipEventHandler OnCncSkip;
        public virtual extern event IDGeneralFunctionsEvents_OnCncSkipIndepChannelEventHandler OnCncSkipIndepChannel;
        public virtual extern event IDGeneralFunctionsEvents_OnCncM01EventHandler OnCncM01;
        public virtual extern event IDGeneralFunctionsEvents_OnCncM01IndepChannelEventHandler OnCncM01IndepChannel;
        public virtual extern event IDGeneralFunctionsEvents_OnCncAxisRecallEventHandler OnCncAxisRecall;
        public virtual extern event IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannelEventHandler OnCncAxisRecallIndepChannel;
        public virtual extern event IDGeneralFunctionsEvents_OnCncCancelLagErrorEventHandler OnCncCancelLagError;
        /// <summary>
        /// From here down, the 2-suffixed events line up with the lHandle commands, in the same
        /// order as those commands.
        /// </summary>
        public virtual extern event IDGeneralFunctionsEvents_JogIncrementWritten2EventHandler JogIncrementWritten2;
        public virtual extern event IDGeneralFunctionsEvents_CncModeWritten2EventHandler CncModeWritten2;
        public virtual extern event IDGeneralFunctionsEvents_VariableWritten2EventHandler VariableWritten2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStart2EventHandler OnCncStart2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStop2EventHandler OnCncStop2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncReset2EventHandler OnCncReset2;
        public virtual extern event IDGeneralFunctionsEvents_ProgramActivated2EventHandler ProgramActivated2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStartIndepChannel2EventHandler OnCncStartIndepChannel2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStopIndepChannel2EventHandler OnCncStopIndepChannel2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncResetIndepChannel2EventHandler OnCncResetIndepChannel2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncEmcyRetract2EventHandler OnCncEmcyRetract2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannel2EventHandler OnCncEmcyRetractIndepChannel2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncSkip2EventHandler OnCncSkip2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncSkipIndepChannel2EventHandler OnCncSkipIndepChannel2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncM012EventHandler OnCncM012;
        public virtual extern event IDGeneralFunctionsEvents_OnCncM01IndepChannel2EventHandler OnCncM01IndepChannel2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncAxisRecall2EventHandler OnCncAxisRecall2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannel2EventHandler OnCncAxisRecallIndepChannel2;
        public virtual extern event IDGeneralFunctionsEvents_OnCncCancelLagError2EventHandler OnCncCancelLagError2;
        /// <summary>
        /// OnSkipLevelWritten is the event named for WriteSkipLevel, which has no 2 suffix even
        /// though it takes lHandle.
        /// </summary>
        public virtual extern event IDGeneralFunctionsEvents_OnSkipLevelWrittenEventHandler OnSkipLevelWritten;
        /// <summary>
        /// The two Completed events share their names with CncReset3 and CncResetIndepChannel3, the
        /// only commands here that take bEventCompleted.
        /// </summary>
        public virtual extern event IDGeneralFunctionsEvents_OnCncResetCompletedEventHandler OnCncResetCompleted;
        public virtual extern event IDGeneralFunctionsEvents_OnCncResetIndepChannelCompletedEventHandler OnCncResetIndepChannelCompleted;
    }
}
namespace FXServer
{
    /// <summary>
    /// DefaultMember names "_Handle", which is not declared here. It resolves through the
    /// implemented interfaces, so renaming it breaks default-member access on this class.
    /// </summary>
    [ComImport, ComSourceInterfaces("FXServer.IDGroupManagerEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("FB5D0EF1-E5AD-4DC6-89FE-A128E10E2E53"), DefaultMember("_Handle")]
    public class DGroupManagerClass : IDGroupManager, DGroupManager, IDGroupManagerEvents_Event
    {
        /// <summary>
        /// Unlike the short flags used elsewhere, bLock is a managed bool. COM interop marshals it
        /// as a VARIANT_BOOL by default.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void LockAllEvents([In] bool bLock);
        /// <summary>
        /// FriendlyAttach takes the same kind of int handle that the other classes receive in Init,
        /// and returns a short status.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short FriendlyAttach([In] int groupManagerHandle);
        /// <summary>
        /// GetCncAddress takes no arguments, and its short return is its only result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern short GetCncAddress();
        /// <summary>
        /// DispId 0 is the COM default-value dispatch id, which matches the DefaultMember attribute
        /// on the class. There is only a getter, so managed code can read the handle but not set
        /// it.
        /// </summary>
        [DispId(0)]
        public virtual extern int _Handle { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        /// <summary>
        /// ErrorHandler and AssignmentChanged are raised through IDGroupManagerEvents, the source
        /// interface named on this class.
        /// </summary>
        public virtual extern event IDGroupManagerEvents_ErrorHandlerEventHandler ErrorHandler;
        public virtual extern event IDGroupManagerEvents_AssignmentChangedEventHandler AssignmentChanged;
    }
}
