/*
 * Wraps a creatable COM class with Init (taking a group manager handle), FireAll and Close, each
 * forwarded by the runtime to the COM object. It also exposes LineChanged, StatusChanged and
 * LineChanged2, which arrive through the outgoing interface named in ComSourceInterfaces.
 */
namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;

    /// <summary>
    ///     WARNING:  Please do not modify the contents of this file.  If it is
    ///     regenerated, any modifications that have been made may be lost.
    /// </summary>
    [ComImport()]
    [Guid("0D01C0DF-8637-4E21-A70E-0850D3A981B5")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("FXServer.IDBlockAHeadEvents\0\0")]
    public class DBlockAHeadClass : FXServer.IDBlockAHead, FXServer.DBlockAHead, FXServer.IDBlockAHeadEvents_Event
    {
        #region IDBlockAHead Members

        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short Init([In()] int groupManagerHandle);

        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        #endregion
        /// <summary>
        /// These extern events have no managed accessor bodies; handlers attach to the COM object's
        /// outgoing interface named in ComSourceInterfaces.
        /// </summary>
        public virtual extern event IDBlockAHeadEvents_LineChangedEventHandler LineChanged;
        public virtual extern event IDBlockAHeadEvents_StatusChangedEventHandler StatusChanged;
        public virtual extern event IDBlockAHeadEvents_LineChanged2EventHandler LineChanged2;
    }
}
