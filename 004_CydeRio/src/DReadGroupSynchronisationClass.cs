/*
 * Wraps a registered COM coclass that reports through one ValueChanged event. Init, Close and
 * FireAll are sent by the runtime to the native object created from the CLSID, and no state is
 * kept on the managed side.
 */
namespace CydeRio {
    /// <summary>
    /// If no coclass is registered under this Guid, constructing the wrapper throws a COMException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadGroupSynchronisationEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("2DD4FA3E-1548-4728-90FE-6133D29EAC43")]
    public class DReadGroupSynchronisationClass : CydeRio.IDReadGroupSynchronisation, CydeRio.DReadGroupSynchronisation, CydeRio.IDReadGroupSynchronisationEvents_Event {
        /// <summary>
        /// DispIds 3 to 5 must match the type library numbering used by late-bound callers.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        /// <summary>
        /// A handler attached here runs whenever the native object raises ValueChanged.
        /// </summary>
        public virtual extern event IDReadGroupSynchronisationEvents_ValueChangedEventHandler ValueChanged;
    }
}
