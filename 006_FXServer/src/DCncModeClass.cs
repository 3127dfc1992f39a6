/*
 * Wraps a creatable COM class whose members are all forwarded by the runtime to the COM object.
 * Besides Init, FireAll and Close, it offers two write methods and a one-time read. It reports
 * back through four events on the outgoing interface named in ComSourceInterfaces.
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
    [Guid("11E65554-E6C2-4DEB-A01D-3904A2354CF1")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("FXServer.IDCncModeEvents\0\0")]
    public class DCncModeClass : FXServer.IDCncMode, FXServer.DCncMode, FXServer.IDCncModeEvents_Event
    {
        #region IDCncMode Members

        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short Init([In()] int groupManagerHandle);

        /// <summary>
        /// WriteCncMode returns nothing to the caller. WriteCncMode2 instead takes an extra lHandle
        /// first and returns a short. Both pass the mode and the flag as shorts, exactly as the COM
        /// signature declares them.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void WriteCncMode([In()] int groupManagerHandle, [In()] short mode, [In()] short bIndependentGroup);

        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short WriteCncMode2([In()] int lHandle, [In()] int groupManagerHandle, [In()] short mode, [In()] short bIndependentGroup);

        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short ReadOnce([In()] int lHandle, [In()] int groupManagerHandle);

        #endregion
        public virtual extern event IDCncModeEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDCncModeEvents_CncModeWrittenEventHandler CncModeWritten;
        public virtual extern event IDCncModeEvents_ReadOnceValueEventHandler ReadOnceValue;
        public virtual extern event IDCncModeEvents_CncModeWritten2EventHandler CncModeWritten2;
    }
}
