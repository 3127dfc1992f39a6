/*
 * Declares the managed view of a COM dispatch-only event interface for oscilloscope sampling and
 * recording notifications, plus delegate types for handlers of five of its seven events. The COM
 * server invokes a sink through IDispatch using the DispId numbers, so the sink methods are
 * matched by those numbers rather than by name or position. The delegates mirror the parameter
 * lists of the matching interface methods, which lets managed handlers be attached with the same
 * int handle and short error code the event delivers.
 */
namespace FXServer
{

    /// <summary>
    /// InterfaceIsIDispatch makes every call go through IDispatch::Invoke, so only the DispId
    /// values and parameter types must agree with the type library. Renaming or reordering members
    /// is harmless; changing a DispId breaks event delivery.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("BE81F3B8-6913-43CB-900A-0A0C50CE4668")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IDNCKOscilloscopeEvents
    {

        /// <summary>
        /// PreserveSig stops the interop layer from turning the method's HRESULT into an exception,
        /// so the void signature is used exactly as declared.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void ConfigSetupFinished([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void SamplingStarted([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void SamplingStopped([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

        /// <summary>
        /// Both arguments are marshalled as VARIANT (UnmanagedType.Struct) and arrive as plain
        /// object. A handler must check the runtime type before casting, because nothing here fixes
        /// the element type or rank.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void RecordingValueChanged([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValue);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void RecordingStarted([System.Runtime.InteropServices.InAttribute()] int status);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void RecordingStopped([System.Runtime.InteropServices.InAttribute()] int status);

        /// <summary>
        /// The time arrives as a BSTR converted to a managed string, not as a DateTime, so any
        /// parsing is left to the handler.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void SamplingStartTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strTime);
    }
    /// <summary>
    /// ComVisibleAttribute(false) keeps these delegate types out of any type library exported from
    /// this assembly. They exist only for managed subscribers.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKOscilloscopeEvents_ConfigSetupFinishedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKOscilloscopeEvents_SamplingStartedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKOscilloscopeEvents_SamplingStoppedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKOscilloscopeEvents_RecordingStartedEventHandler([System.Runtime.InteropServices.InAttribute()] int status);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKOscilloscopeEvents_RecordingStoppedEventHandler([System.Runtime.InteropServices.InAttribute()] int status);
}
