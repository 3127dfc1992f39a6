/*
 * Wraps a registered COM coclass that reports through one ValuesChanged event. Init, FireAll and
 * Close are sent by the runtime to the native object created from the CLSID, and this class holds
 * no data itself.
 */
namespace CydeRio {
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDProgStatusEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("02421584-5A45-4BDC-9D72-64009D73827A")]
    public class DProgStatusClass : CydeRio.IDProgStatus, CydeRio.DProgStatus, CydeRio.IDProgStatusEvents_Event {
        /// <summary>
        /// Takes an int handle and returns the native short unchanged, since PreserveSig stops any
        /// conversion to an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        /// <summary>
        /// FireAll and Close both return void and give no status back to managed code.
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// Handlers run when the native object raises ValuesChanged through the event interface
        /// named in the attributes.
        /// </summary>
        public virtual extern event IDProgStatusEvents_ValuesChangedEventHandler ValuesChanged;
    }
}
