/*
 * Receives the server's position event calls through IDPositionEvents and relays each one to the
 * delegate field with the matching name, or does nothing when that field is null. The six plain
 * events pass an index object and a values object through unchanged. The six ReadOnce events pass
 * an int handle and a values object. ClassInterfaceType.None means no class interface is
 * generated, so COM sees only the event interface. A sink holds no state besides its twelve
 * delegate slots and one cookie.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The sink for the position events: the provider advises one per subscribed handler and sets
    /// only that handler's slot, so the sink forwards that one event and drops the others.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDPositionEvents_SinkHelper : IDPositionEvents
    {
        /// <summary>
        /// The fields are public, so any code holding the sink can set or replace a handler. Each
        /// event method reads only its own field, so setting one slot affects no other event.
        /// </summary>
        public IDPositionEvents_ValidAxisChangedEventHandler m_ValidAxisChangedDelegate;
        public IDPositionEvents_PositionChangedEventHandler m_PositionChangedDelegate;
        public IDPositionEvents_DeltaChangedEventHandler m_DeltaChangedDelegate;
        public IDPositionEvents_OffsetChangedEventHandler m_OffsetChangedDelegate;
        public IDPositionEvents_EndposChangedEventHandler m_EndposChangedDelegate;
        public IDPositionEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;
        public IDPositionEvents_ReadOnceValidAxisChangedEventHandler m_ReadOnceValidAxisChangedDelegate;
        public IDPositionEvents_ReadOncePositionChangedEventHandler m_ReadOncePositionChangedDelegate;
        public IDPositionEvents_ReadOnceDeltaChangedEventHandler m_ReadOnceDeltaChangedDelegate;
        public IDPositionEvents_ReadOnceOffsetChangedEventHandler m_ReadOnceOffsetChangedDelegate;
        public IDPositionEvents_ReadOnceEndposChangedEventHandler m_ReadOnceEndposChangedDelegate;
        public IDPositionEvents_ReadOnceValuesChangedEventHandler m_ReadOnceValuesChangedDelegate;
        /// <summary>
        /// Holds the connection cookie for this sink. The constructor sets it to 0, and no method
        /// in this class reads or changes it.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal, so only code in this assembly can create a sink. The explicit assignments give
        /// the same values the runtime already gives these fields by default.
        /// </summary>
        internal IDPositionEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValidAxisChangedDelegate = null;
            this.m_PositionChangedDelegate = null;
            this.m_DeltaChangedDelegate = null;
            this.m_OffsetChangedDelegate = null;
            this.m_EndposChangedDelegate = null;
            this.m_ValuesChangedDelegate = null;
            this.m_ReadOnceValidAxisChangedDelegate = null;
            this.m_ReadOncePositionChangedDelegate = null;
            this.m_ReadOnceDeltaChangedDelegate = null;
            this.m_ReadOnceOffsetChangedDelegate = null;
            this.m_ReadOnceEndposChangedDelegate = null;
            this.m_ReadOnceValuesChangedDelegate = null;
        }

        /// <summary>
        /// ValidAxisChanged names its second argument vtArrayValue, while the other plain events
        /// use vtArrayValues. Both are passed on as object without being inspected or converted.
        /// </summary>
        public void ValidAxisChanged(object vtArrayIndex, object vtArrayValue)
        {
            if (this.m_ValidAxisChangedDelegate != null)
            {
                this.m_ValidAxisChangedDelegate(vtArrayIndex, vtArrayValue);
            }
        }

        /// <summary>
        /// Passes the index and values through as received, under the same null check used by every
        /// method here.
        /// </summary>
        public void PositionChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (this.m_PositionChangedDelegate != null)
            {
                this.m_PositionChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        public void DeltaChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (this.m_DeltaChangedDelegate != null)
            {
                this.m_DeltaChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        public void OffsetChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (this.m_OffsetChangedDelegate != null)
            {
                this.m_OffsetChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        public void EndposChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (this.m_EndposChangedDelegate != null)
            {
                this.m_EndposChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        public void ValuesChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (this.m_ValuesChangedDelegate != null)
            {
                this.m_ValuesChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        /// <summary>
        /// The ReadOnce events carry an int handle in place of an index object. The handle is
        /// forwarded as received, with no check of its value.
        /// </summary>
        public void ReadOnceValidAxisChanged(int lHandle, object vtArrayValue)
        {
            if (this.m_ReadOnceValidAxisChangedDelegate != null)
            {
                this.m_ReadOnceValidAxisChangedDelegate(lHandle, vtArrayValue);
            }
        }

        public void ReadOncePositionChanged(int lHandle, object vtArrayValues)
        {
            if (this.m_ReadOncePositionChangedDelegate != null)
            {
                this.m_ReadOncePositionChangedDelegate(lHandle, vtArrayValues);
            }
        }

        public void ReadOnceDeltaChanged(int lHandle, object vtArrayValues)
        {
            if (this.m_ReadOnceDeltaChangedDelegate != null)
            {
                this.m_ReadOnceDeltaChangedDelegate(lHandle, vtArrayValues);
            }
        }

        public void ReadOnceOffsetChanged(int lHandle, object vtArrayValues)
        {
            if (this.m_ReadOnceOffsetChangedDelegate != null)
            {
                this.m_ReadOnceOffsetChangedDelegate(lHandle, vtArrayValues);
            }
        }

        public void ReadOnceEndposChanged(int lHandle, object vtArrayValues)
        {
            if (this.m_ReadOnceEndposChangedDelegate != null)
            {
                this.m_ReadOnceEndposChangedDelegate(lHandle, vtArrayValues);
            }
        }

        public void ReadOnceValuesChanged(int lHandle, object vtArrayValues)
        {
            if (this.m_ReadOnceValuesChangedDelegate != null)
            {
                // Nothing in this class catches exceptions, so an exception thrown by any handler
                // propagates back to the caller of the event method.
                this.m_ReadOnceValuesChangedDelegate(lHandle, vtArrayValues);
            }
        }
    }
}
