/*
 * Wraps a registered COM coclass with one ValueChanged event. Close, FireAll and Init are sent by
 * the runtime to the native object created from the CLSID. Their DispIds run 5 to 7 in that order,
 * so Init has the highest number here.
 */
namespace CydeRio {
    /// <summary>
    /// ClassInterfaceType.None means members are reached only through the implemented interfaces,
    /// not through a generated class interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadOffsetOnBlockEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("D9AA2A64-B29A-4CDC-ABE1-63A907829029")]
    public class DReadOffsetOnBlockClass : CydeRio.IDReadOffsetOnBlock, CydeRio.DReadOffsetOnBlock, CydeRio.IDReadOffsetOnBlockEvents_Event {
        /// <summary>
        /// The DispId numbering must match the type library, because late-bound callers invoke
        /// members by these numbers rather than by name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();
        
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// The int handle is passed through unchanged, and PreserveSig returns the native short as
        /// is.
        /// </summary>
        [System.Runtime.InteropServices.DispId(7)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);

        public virtual extern event IDReadOffsetOnBlockEvents_ValueChangedEventHandler ValueChanged;
    }
}
