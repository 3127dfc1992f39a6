/*
 * Binds a dual COM interface that starts, stops and resets task and dynamic-operation monitoring,
 * together with its dispatch-only event interface and handler delegates. Each start, stop or reset
 * request takes an int handle, and each has a matching Completed event carrying an lHandle and a
 * short error code. Monitored data comes back separately through ValueChanged as two VARIANT
 * arguments. Init takes a group manager handle, and Close is the one member with no return value.
 */
namespace FXServer
{


    /// <summary>
    /// This is a dual interface because no InterfaceType attribute is set. Vtable dispatch depends
    /// on this declaration order, so members must not be reordered or inserted between existing
    /// ones.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [System.Runtime.InteropServices.GuidAttribute("F70592CE-55EF-4C40-A507-B6FA723648B5")]
    public interface IDNCKTaskMonitor
    {

        /// <summary>
        /// The short is the [out, retval] value. A failing HRESULT surfaces as a COMException
        /// instead of a return code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);

        /// <summary>
        /// The request returns a short at once. The outcome is reported later by
        /// TaskMonitorStartCompleted, which also carries an lHandle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        short TaskMonitorStart([System.Runtime.InteropServices.InAttribute()] int lHandle);

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        short TaskMonitorStop([System.Runtime.InteropServices.InAttribute()] int lHandle);

        /// <summary>
        /// The reset completes through its own event, TaskMonitorResetMaxTimeCompleted, separate
        /// from the stop event.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        short TaskMonitorResetMaxTime([System.Runtime.InteropServices.InAttribute()] int lHandle);

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        short DynOpMonitorStart([System.Runtime.InteropServices.InAttribute()] int lHandle);

        [System.Runtime.InteropServices.DispIdAttribute(8)]
        short DynOpMonitorStop([System.Runtime.InteropServices.InAttribute()] int lHandle);

        /// <summary>
        /// Close returns void. Under the default HRESULT mapping it still throws if the server
        /// reports failure.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void Close();
    }

    /// <summary>
    /// The server calls a sink for this interface through IDispatch, matching methods by DispId, so
    /// those values must match the type library.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("1A17044F-F69E-44A7-B0CB-0626C68C9B10")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IDNCKTaskMonitorEvents
    {

        /// <summary>
        /// Index and values arrive as VARIANTs unpacked into object. Their runtime types must be
        /// checked before a handler treats them as arrays.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void ValueChanged([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

        /// <summary>
        /// PreserveSig keeps the declared void signature and suppresses HRESULT-to-exception
        /// translation for this sink method.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void TaskMonitorStartCompleted([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void TaskMonitorStopCompleted([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void TaskMonitorResetMaxTimeCompleted([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void DynOpMonitorStartCompleted([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void DynOpMonitorStopCompleted([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);
    }

    /// <summary>
    /// Each completion delegate has the same int handle and short error code shape as its event
    /// method, so a handler can be attached per event.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKTaskMonitorEvents_TaskMonitorStartCompletedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKTaskMonitorEvents_TaskMonitorStopCompletedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKTaskMonitorEvents_TaskMonitorResetMaxTimeCompletedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKTaskMonitorEvents_DynOpMonitorStartCompletedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKTaskMonitorEvents_DynOpMonitorStopCompletedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short errorCode);
}
