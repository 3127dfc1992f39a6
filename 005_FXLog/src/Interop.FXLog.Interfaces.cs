/*
 * Declares managed bindings for COM components that browse a history log, add messages and handle
 * errors, so .NET code can create them and call them. LookHistoryClass and PcMessageManagerClass
 * are creatable COM classes. Their extern methods have no managed body, and each call is forwarded
 * to the native object. Each class method carries the same DispId as its counterpart in
 * ILookHistory or IPcMessageManager. Notifications travel the other way, through IDispatch-only
 * event interfaces such as _ILookHistoryEvents, which the runtime turns into the managed events
 * declared on the classes.
 */
namespace FXLog
{
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security.Permissions;

    /// <summary>
    /// Writing new LookHistoryClass() creates the COM object registered under this Guid; FCanCreate
    /// marks it creatable. ClassInterfaceType.None means no class interface is generated, so
    /// members are reached through ILookHistory. The ComSourceInterfaces string lists source
    /// interfaces separated by null characters and ends with a double null. Here it names only
    /// _ILookHistoryEvents, which is what connects the three events at the end of this class.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("FXLog._ILookHistoryEvents\0\0"), Guid("E2ECC730-3CF2-47A0-B608-EF03DB5348B9")]
    public class LookHistoryClass : ILookHistory, LookHistory, _ILookHistoryEvents_Event
    {
        /// <summary>
        /// InternalCall on an extern member makes the runtime route the call to the COM object. The
        /// member order here differs from ILookHistory, but every DispId matches one for one, so an
        /// ID changed here must be changed in the interface too.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void FireFirstLine();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern void FireLineCount();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern short DayForwards();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern short DayBack();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern string GetHisPath();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void SetHisFile([In, MarshalAs(UnmanagedType.BStr)] string HisFile);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern short NextPageForward();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern short NextPageBack();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern short GotoLine([In] int LineNumber);
        /// <summary>
        /// All nine filter fields, including hour, minutes and index, travel as BSTR text rather
        /// than numbers, so callers format numeric values as strings. The arguments are positional
        /// and must keep this order to match the native signature.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern short FilterSettings([In, MarshalAs(UnmanagedType.BStr)] string NCNumber, [In, MarshalAs(UnmanagedType.BStr)] string channel, [In, MarshalAs(UnmanagedType.BStr)] string Type, [In, MarshalAs(UnmanagedType.BStr)] string ErrorNumber, [In, MarshalAs(UnmanagedType.BStr)] string Hour, [In, MarshalAs(UnmanagedType.BStr)] string Minutes, [In, MarshalAs(UnmanagedType.BStr)] string Timestamp, [In, MarshalAs(UnmanagedType.BStr)] string Intervall, [In, MarshalAs(UnmanagedType.BStr)] string Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern short Reload();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void FireLine();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        public virtual extern void PageFull();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern void SetSortOrder([In] short order);
        /// <summary>
        /// 0x10 and 0x11 are 16 and 17, continuing the numbering after SetSortOrder's 15.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        public virtual extern short GetSortOrder();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        public virtual extern void ResetFilterSetting();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern void Init();
        /// <summary>
        /// Subscribing to these events makes the runtime attach an _ILookHistoryEvents sink to the
        /// COM object. Each event is paired by name with the sink method of the same name, DispIds
        /// 1, 2 and 3.
        /// </summary>
        public virtual extern event _ILookHistoryEvents_HisLineEventHandler HisLine;
        public virtual extern event _ILookHistoryEvents_EndOfHisEventHandler EndOfHis;
        public virtual extern event _ILookHistoryEvents_HisLineNumberEventHandler HisLineNumber;
    }

    /// <summary>
    /// Because this is InterfaceIsIDispatch, the COM object calls these methods by DispId through
    /// IDispatch::Invoke rather than by vtable slot. So the IDs, not the declaration order, must
    /// match the native event interface.
    /// </summary>
    [ComImport, Guid("09A3EDB3-31FE-4961-A4C9-083CD6C08D5C"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ILookHistoryEvents
    {
        /// <summary>
        /// Each call delivers one history entry. Text fields arrive as BSTRs and numeric fields as
        /// 16-bit shorts, except ErrorNumber, which is a 32-bit int. LineNumber is a short here,
        /// with a range up to 32767, but an int in HisLineNumber.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(1)]
        void HisLine([In, MarshalAs(UnmanagedType.BStr)] string Time, [In] short cnc, [In] short Component, [In, MarshalAs(UnmanagedType.BStr)] string Type, [In] int ErrorNumber, [In, MarshalAs(UnmanagedType.BStr)] string Line, [In] short status, [In] short LineNumber);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2), PreserveSig]
        void EndOfHis([In, MarshalAs(UnmanagedType.BStr)] string Date);
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(3)]
        void HisLineNumber([In] int LineNumber);
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate hidden from COM. It only types the managed
    /// HisLineNumber event, with the same int parameter as the sink method.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ILookHistoryEvents_HisLineNumberEventHandler([In] int LineNumber);

    /// <summary>
    /// A creatable COM class whose two methods share DispIds 1 and 2 with IPcMessageManager. It
    /// names _IPcMessageManagerEvents as its event source.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("FXLog._IPcMessageManagerEvents\0\0"), Guid("3D5BE43E-C76A-4C0E-BB3E-910FBE186510"), ClassInterface(ClassInterfaceType.None)]
    public class PcMessageManagerClass : IPcMessageManager, PcMessageManager, _IPcMessageManagerEvents_Event
    {
        /// <summary>
        /// Both methods pass an int error number and a short status by value and return nothing.
        /// Without PreserveSig, a failing HRESULT reaches the caller only as a COMException.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void AddHMIMessage([In] int error, [In] short status);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern void AddUserMessage([In] int error, [In] short status);
    }

    /// <summary>
    /// An IDispatch event interface with a single argument-free ReadComplete notification. The
    /// delegate below gives managed handlers the same empty signature.
    /// </summary>
    [ComImport, Guid("30C84A2D-8C5C-485A-8D96-E1A556C56E08"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _IConfigEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(1)]
        void ReadComplete();
    }

    [ComVisible(false)]
    public delegate void _IConfigEvents_ReadCompleteEventHandler();

    /// <summary>
    /// No InterfaceType attribute is given, so this interface is treated as dual, and early-bound
    /// calls go through the vtable in declaration order. Inserting or reordering members shifts
    /// those slots even when the DispIds stay the same.
    /// </summary>
    [ComImport, Guid("1AD0DF5E-01A5-479A-89EF-6FCCB07FE452"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IErrorHandler
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void SetChannel([In] short CncNumber, [In] short channel);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void FireAll();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        void AcceptBootSysMessage([In] short cnc);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        void AcceptException([In] short cnc);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        void LockAllEvent([In] short value);
    }

    /// <summary>
    /// Handlers receive the cnc number, the channel and a set value, all as shorts. Like the other
    /// delegates in this namespace, it is hidden from COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IErrorHandlerEvents_ErrorOnCncEventHandler([In] short cnc, [In] short channel, [In] short set);

    [ComVisible(false)]
    public delegate void _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler([In] short status);

    [ComVisible(false)]
    public delegate void _IErrorHandlerEvents_ExceptionEventHandler([In] short status);

    /// <summary>
    /// A dual interface whose only member is Init, at DispId 1. In ILookHistory, by contrast, Init
    /// is DispId 2.
    /// </summary>
    [ComImport, Guid("0EC58831-78CE-4C57-A172-801862693182"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IHistory
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void Init();
    }

    /// <summary>
    /// The dual interface that LookHistoryClass exposes. Its members are declared in DispId order,
    /// 1 through 17, and this declaration order sets the vtable slots, so it must stay as it is.
    /// </summary>
    [ComImport, Guid("3B922070-D5DF-46F3-8D3D-E00623633421"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface ILookHistory
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void FireLine();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void Init();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void FireFirstLine();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        short DayForwards();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        short DayBack();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetHisPath();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        void SetHisFile([In, MarshalAs(UnmanagedType.BStr)] string HisFile);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        short NextPageForward();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        short NextPageBack();
        /// <summary>
        /// Unlike the short LineNumber that HisLine delivers, the target line here is a 32-bit int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        short GotoLine([In] int LineNumber);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        void FireLineCount();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        short FilterSettings([In, MarshalAs(UnmanagedType.BStr)] string NCNumber, [In, MarshalAs(UnmanagedType.BStr)] string channel, [In, MarshalAs(UnmanagedType.BStr)] string Type, [In, MarshalAs(UnmanagedType.BStr)] string ErrorNumber, [In, MarshalAs(UnmanagedType.BStr)] string Hour, [In, MarshalAs(UnmanagedType.BStr)] string Minutes, [In, MarshalAs(UnmanagedType.BStr)] string Timestamp, [In, MarshalAs(UnmanagedType.BStr)] string Intervall, [In, MarshalAs(UnmanagedType.BStr)] string Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        short Reload();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        void PageFull();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        void SetSortOrder([In] short order);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        short GetSortOrder();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        void ResetFilterSetting();
    }

    /// <summary>
    /// A dual interface behind PcMessageManagerClass. Its two members take the same int error and
    /// short status, and their slot order follows the declaration order.
    /// </summary>
    [ComImport, Guid("FBAA46A9-3DF5-413C-ABED-009A1A3FE076"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IPcMessageManager
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void AddHMIMessage([In] int error, [In] short status);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void AddUserMessage([In] int error, [In] short status);
    }
}
