/*
 * Wraps a registered COM coclass whose four methods return short status values and whose six
 * events carry its callbacks. Constructing an instance creates the native object from the CLSID.
 * The runtime sends every call and event subscription to that object, and this class holds no
 * state of its own.
 */
namespace CydeRio {
    /// <summary>
    /// The ComSourceInterfaces string is a null-separated list ended by a double null, so here it
    /// names exactly one event interface, the source the six events below are wired to.
    /// ClassInterfaceType.None means no extra class interface is generated, so members are reached
    /// through the implemented interfaces.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDNumDirectoryEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("12B316F0-C40B-469A-B8F4-C1202ED052D4")]
    public class DNumDirectoryClass : CydeRio.IDNumDirectory, CydeRio.DNumDirectory, CydeRio.IDNumDirectoryEvents_Event {
        /// <summary>
        /// DispIds 3 to 6 must match the type library's numbering, because late-bound IDispatch
        /// callers invoke members by these numbers rather than by name. The returned short is
        /// passed back unchanged and is not checked here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short DeletePrg(int lPrg);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short ReadMemorySize();
        
        /// <summary>
        /// Both short arguments are passed to the native side as given, with no range check in
        /// managed code.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short ReadDirectory(short bComment, short nZone);
        
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// A handler added to any of these six events runs when the native object raises the
        /// matching member of its event interface through the connection point.
        /// </summary>
        public virtual extern event IDNumDirectoryEvents_CompletedEventHandler Completed;
        public virtual extern event IDNumDirectoryEvents_FailedEventHandler Failed;
        public virtual extern event IDNumDirectoryEvents_ReadedFileEventHandler ReadedFile;
        public virtual extern event IDNumDirectoryEvents_DeletedPrgEventHandler DeletedPrg;
        public virtual extern event IDNumDirectoryEvents_DeleteFailedEventHandler DeleteFailed;
        public virtual extern event IDNumDirectoryEvents_MemorySizeEventHandler MemorySize;
    }
}
