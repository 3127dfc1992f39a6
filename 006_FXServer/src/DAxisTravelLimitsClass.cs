/*
 * Exposes a creatable COM class for axis travel limits as a managed class with no managed method
 * bodies: every call is routed by the runtime to the COM object. Results come back through the
 * four events raised on the outgoing interface named in ComSourceInterfaces. Init takes a group
 * manager handle. The Read methods take either no arguments or a handle and a type. Every short
 * result reaches the caller exactly as the COM object returned it.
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
    [Guid("D31E0187-F78E-4CA4-B4AC-9859E4B26209")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("FXServer.IDAxisTravelLimitsEvents\0\0")]
    public class DAxisTravelLimitsClass : FXServer.IDAxisTravelLimits, FXServer.DAxisTravelLimits, FXServer.IDAxisTravelLimitsEvents_Event
    {
        #region IDAxisTravelLimits Members

        /// <summary>
        /// DispId fixes which dispatch member each method binds to, so changing a number redirects
        /// the call to a different COM member even though the C# name stays the same.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short Init([In()] int groupManagerHandle);

        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short ReadStaticTravelLimits();

        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short ReadDynTravelLimits();

        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short ReadStaticTravelLimits2([In()] int lHandle, [In()] short type);

        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short ReadOnceDynTravelLimits([In()] int lHandle, [In()] short type);

        #endregion
        public virtual extern event IDAxisTravelLimitsEvents_DynValueChangedEventHandler DynValueChanged;
        public virtual extern event IDAxisTravelLimitsEvents_StaticValueChangedEventHandler StaticValueChanged;
        public virtual extern event IDAxisTravelLimitsEvents_StaticValueChanged2EventHandler StaticValueChanged2;
        public virtual extern event IDAxisTravelLimitsEvents_ReadOnceDynValueEventHandler ReadOnceDynValue;
    }
}
