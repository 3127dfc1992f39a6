/*
 * Declares the managed binding of a dual COM interface for reading and writing NCK parameters,
 * together with delegate types for the related completion events. A caller binds it with Init
 * using a group manager handle, then issues reads or writes whose short return values come
 * straight from the server. The delegates give managed code typed handlers for table completion,
 * plain writes and handle-tagged static writes.
 */
namespace FXServer
{


    /// <summary>
    /// FDual together with ComImport and no InterfaceType attribute makes this a dual interface.
    /// Early-bound calls use vtable slots in declaration order, so members must stay in this order
    /// even though each also has a DispId.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [System.Runtime.InteropServices.GuidAttribute("E5355D0E-E5B5-436A-AA4A-07B79C0BD83A")]
    public interface IDNCKParameter
    {

        /// <summary>
        /// Without PreserveSig, the short is the [out, retval] value and a failing HRESULT is
        /// thrown as a COMException.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        short ReadOnce([System.Runtime.InteropServices.InAttribute()] short parameter);

        /// <summary>
        /// values is passed as a VARIANT. NWordStart is a separate short passed alongside it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        short Write([System.Runtime.InteropServices.InAttribute()] short parameter, [System.Runtime.InteropServices.InAttribute()] short NWordStart, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object values);

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        short WriteStatic([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short parameter, [System.Runtime.InteropServices.InAttribute()] short NWordStart, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object values);

        [System.Runtime.InteropServices.DispIdAttribute(8)]
        short ReadParameterTable();
    }
    /// <summary>
    /// The table event's errorCode is an int, while the write events use short, so handlers cannot
    /// share one delegate type.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKParameterEvents_ParameterTableCompletedEventHandler([System.Runtime.InteropServices.InAttribute()] int errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKParameterEvents_ParameterWrittenEventHandler([System.Runtime.InteropServices.InAttribute()] short errorCode);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNCKParameterEvents_ParameterStaticWrittenEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short writeState, [System.Runtime.InteropServices.InAttribute()] short errorCode);
}
