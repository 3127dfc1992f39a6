/*
 * Wraps a creatable COM class with Init (taking a group manager handle), Close, FireAll and a
 * one-time read taking a handle and a group manager handle. All of them are forwarded by the
 * runtime to the COM object. Three events are delivered over the outgoing interface named in
 * ComSourceInterfaces.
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
    [Guid("F2D3D8E0-62C4-484A-90EF-AB668FDDC9CC")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("FXServer.IDCurrentBlockEvents\0\0")]
    public class DCurrentBlockClass : FXServer.IDCurrentBlock, FXServer.DCurrentBlock, FXServer.IDCurrentBlockEvents_Event
    {
        #region IDCurrentBlock Members

        /// <summary>
        /// The DispIds here start at 3 and differ from the neighbouring wrappers; each value has to
        /// match this COM type's own dispatch table.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short Init([In()] int groupManagerHandle);

        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short ReadOnceInterruptedBlock([In()] int lHandle, [In()] int groupManagerHandle);

        #endregion
        public virtual extern event IDCurrentBlockEvents_ValuesChangedEventHandler ValuesChanged;
        public virtual extern event IDCurrentBlockEvents_ValuesChanged2EventHandler ValuesChanged2;
        public virtual extern event IDCurrentBlockEvents_InterruptedBlockEventHandler InterruptedBlock;
    }
}
