/*
 * Wraps a registered COM coclass with a single ValueChanged event. The runtime sends Init, Close
 * and FireAll to the native object created from the CLSID, and the wrapper adds no logic of its
 * own.
 */
namespace CydeRio {
    /// <summary>
    /// ClassInterfaceType.None generates no class interface, and the ComSourceInterfaces list names
    /// the single event interface behind ValueChanged.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadEquivalentAddressEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("F7BB7951-89AA-4A7D-B8BE-A65B5CD31201")]
    public class DReadEquivalentAddressClass : CydeRio.IDReadEquivalentAddress, CydeRio.DReadEquivalentAddress, CydeRio.IDReadEquivalentAddressEvents_Event {
        /// <summary>
        /// The int handle goes to the native side unchanged, and the short result comes back
        /// unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// FireAll returns void, so any output from it comes through ValueChanged.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        public virtual extern event IDReadEquivalentAddressEvents_ValueChangedEventHandler ValueChanged;
    }
}
