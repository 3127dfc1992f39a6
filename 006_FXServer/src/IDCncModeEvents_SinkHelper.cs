/*
 * Receives callbacks of the IDCncModeEvents interface and passes each one, with its arguments
 * unchanged, to the matching public delegate field when that field is set. A call whose field is
 * null is dropped without effect. The delegate fields and the cookie are public so that the object
 * creating the sink can fill them in after construction.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None exposes only the implemented event interface to COM, and FHidden
    /// keeps the type out of type library browsing.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDCncModeEvents_SinkHelper : IDCncModeEvents
    {
        public IDCncModeEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDCncModeEvents_CncModeWrittenEventHandler m_CncModeWrittenDelegate;
        public IDCncModeEvents_ReadOnceValueEventHandler m_ReadOnceValueDelegate;
        public IDCncModeEvents_CncModeWritten2EventHandler m_CncModeWritten2Delegate;

        /// <summary>
        /// Zeroed by the constructor; it holds whatever connection cookie the owner later stores
        /// for this sink.
        /// </summary>
        public int m_dwCookie;

        internal IDCncModeEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_CncModeWrittenDelegate = null;
            this.m_ReadOnceValueDelegate = null;
            this.m_CncModeWritten2Delegate = null;
        }

        public void ValueChanged(short index, short lNo)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(index, lNo);
            }
        }

        public void CncModeWritten(short lMode)
        {
            if (this.m_CncModeWrittenDelegate != null)
            {
                this.m_CncModeWrittenDelegate(lMode);
            }
        }

        public void ReadOnceValue(int index, short sign, short value)
        {
            if (this.m_ReadOnceValueDelegate != null)
            {
                this.m_ReadOnceValueDelegate(index, sign, value);
            }
        }

        public void CncModeWritten2(int index, short lMode)
        {
            if (this.m_CncModeWritten2Delegate != null)
            {
                this.m_CncModeWritten2Delegate(index, lMode);
            }
        }
    }
}
