/*
 * Wraps a registered COM coclass whose parameter methods share a short nHandle argument and whose
 * single ValueChanged event carries callbacks. AddParameter passes a string together with a
 * handle. RemoveParameter and GetParameterAddress take a handle of the same type, and RemoveAll
 * takes nothing. Init and Close are sent to the native object created from the CLSID in the same
 * way.
 */
namespace CydeRio {
    /// <summary>
    /// The listed event interface is the only source of ValueChanged, and the Guid is the CLSID
    /// used when the object is created.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadELSEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("C277D6D2-9296-4271-8DA4-9C26F54FAE59")]
    public class DReadELSClass : CydeRio.IDReadELS, CydeRio.DReadELS, CydeRio.IDReadELSEvents_Event {
        /// <summary>
        /// lpszPara is marshalled as a BSTR for the duration of the call. The short status comes
        /// back unchanged because of PreserveSig, and nothing here checks it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short AddParameter([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszPara, short nHandle);
        
        /// <summary>
        /// RemoveAll returns void, so no status tells the caller how many entries, if any, it
        /// affected.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveAll();
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// This takes the same short handle type that AddParameter receives as nHandle.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short RemoveParameter(short nHandle);
        
        /// <summary>
        /// The marshaller converts the returned BSTR to a managed string and frees the native copy;
        /// a null BSTR becomes null, so callers should allow for a null result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetParameterAddress(short nHandle);
        
        [System.Runtime.InteropServices.DispId(7)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// Handlers run when the native object raises ValueChanged.
        /// </summary>
        public virtual extern event IDReadELSEvents_ValueChangedEventHandler ValueChanged;
    }
}
