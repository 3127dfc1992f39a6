/*
 * Relays IDVariablesEvents callbacks to the matching public delegate field; a callback whose
 * delegate is still null is dropped.
 */
namespace CydeRio {
    using System;
    
    /// <summary>
    /// Hidden in the type library and given no class interface, so COM reaches it only through
    /// IDVariablesEvents.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDVariablesEvents_SinkHelper : IDVariablesEvents {
        
        #region "member variables"
        public int	m_dwCookie;
        public IDVariablesEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDVariablesEvents_VariableWrittenEventHandler m_VariableWrittenDelegate;
        #endregion
        
        #region "constructor"
        /// <summary>
        /// Internal, so only this assembly creates it; both delegates start null, so nothing is
        /// forwarded until they are assigned.
        /// </summary>
        internal IDVariablesEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_VariableWrittenDelegate = null;
        }
        #endregion
        
        #region "IDVariablesEvents_Event Members"
        public	void ValueChanged(object vtArrayIndex, object vtArrayValues) {
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }
        /// <summary>
        /// The error code is passed on uninterpreted.
        /// </summary>
        public	void VariableWritten(short errorcode) {
            if ((this.m_VariableWrittenDelegate != null)) {
                this.m_VariableWrittenDelegate(errorcode);
            }
        }
        #endregion
    }
}
