/*
 * Wraps a creatable COM class with Init, Close, FireAll and WriteAffectedAxis, each forwarded by
 * the runtime to the COM object. It also exposes ValueChanged and Written events raised through
 * the outgoing interface named in ComSourceInterfaces.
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
    [Guid("4F43B601-C776-4856-8282-D71AA60859E8")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("FXServer.IDDat3AffectedAxisEvents\0\0")]
    public class DDat3AffectedAxisClass : FXServer.IDDat3AffectedAxis, FXServer.DDat3AffectedAxis, FXServer.IDDat3AffectedAxisEvents_Event
    {
        #region IDDat3AffectedAxis Members

        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short Init([In()] int groupManagerHandle);

        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// Unlike Init, which returns a short, this write returns an int; the axis goes in by value
        /// as a short.
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int WriteAffectedAxis([In()] short axis);

        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        #endregion
        public virtual extern event IDDat3AffectedAxisEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDDat3AffectedAxisEvents_WrittenEventHandler Written;
    }
}
