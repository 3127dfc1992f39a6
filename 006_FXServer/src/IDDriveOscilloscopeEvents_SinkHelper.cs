/*
 * Receives oscilloscope event calls through the IDDriveOscilloscopeEvents sink interface and
 * forwards each one to its matching delegate field. An event whose delegate is unset is ignored. A
 * new helper starts with every delegate null and a cookie of zero. In the travel-limits provider
 * earlier in the document, each helper gets exactly one delegate set after Advise returns its
 * cookie, so one instance there forwards a single event kind. The cookie is the value Unadvise
 * later needs to detach that helper from the connection point.
 */
using System.Runtime.InteropServices;

namespace FXServer
{
    /// <summary>
    /// With no class interface generated, COM callers can reach this object only through the
    /// IDDriveOscilloscopeEvents methods it implements. The hidden flag keeps the type out of type
    /// library browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDDriveOscilloscopeEvents_SinkHelper : FXServer.IDDriveOscilloscopeEvents
    {
        /// <summary>
        /// These fields are public so an owning provider can assign one callback and later find the
        /// helper by comparing that callback with Equals. A field left null makes its event a
        /// silent no-op.
        /// </summary>
        public FXServer.IDDriveOscilloscopeEvents_SamplingStartedEventHandler m_SamplingStartedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_SamplingStoppedEventHandler m_SamplingStoppedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_ConfigSetupFinishedEventHandler m_ConfigSetupFinishedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_RecordingStartedEventHandler m_RecordingStartedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_RecordingStoppedEventHandler m_RecordingStoppedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_RecordingCompletedEventHandler m_RecordingCompletedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_RecordingValueChangedEventHandler m_RecordingValueChangedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_MeasurePointListChangedEventHandler m_MeasurePointListChangedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_RecordingFailedEventHandler m_RecordingFailedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_MeasurePointListFailedEventHandler m_MeasurePointListFailedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_ConfigSetupChangedEventHandler m_ConfigSetupChangedDelegate;
        public FXServer.IDDriveOscilloscopeEvents_ConfigSetupFailedEventHandler m_ConfigSetupFailedDelegate;

        /// <summary>
        /// Holds the connection point cookie returned by Advise, and stays zero until it is
        /// assigned. It must be kept unchanged because it identifies this sink when unadvising.
        /// </summary>
        public int m_dwCookie;

        public void SamplingStarted (int TimeStamp, short TriggeredChannel)
        {
            // The null check lets an event arrive for a kind nobody subscribed to without raising
            // a NullReferenceException.
            if (m_SamplingStartedDelegate != null)
                m_SamplingStartedDelegate(TimeStamp, TriggeredChannel);
        }

        public void SamplingStopped (int TimeStamp, short TriggeredChannel)
        {
            if (m_SamplingStoppedDelegate != null)
                m_SamplingStoppedDelegate(TimeStamp, TriggeredChannel);
        }

        public void ConfigSetupFinished (int TimeStamp, short Success)
        {
            if (m_ConfigSetupFinishedDelegate != null)
                m_ConfigSetupFinishedDelegate(TimeStamp, Success);
        }

        public void RecordingStarted (int TimeStamp, int RecordingNumber)
        {
            if (m_RecordingStartedDelegate != null)
                m_RecordingStartedDelegate(TimeStamp, RecordingNumber);
        }

        public void RecordingStopped (int TimeStamp, int RecordingNumber)
        {
            if (m_RecordingStoppedDelegate != null)
                m_RecordingStoppedDelegate(TimeStamp, RecordingNumber);
        }

        public void RecordingCompleted (int RecordingNumber)
        {
            if (m_RecordingCompletedDelegate != null)
                m_RecordingCompletedDelegate(RecordingNumber);
        }

        /// <summary>
        /// The object parameters are passed through untouched, so the delegate receives whatever
        /// array or variant form COM delivered and must cast it itself.
        /// </summary>
        public void RecordingValueChanged (int RecordingNumber, object MeasurePointValueIDs, object TimeStamps, string MeasurePointValueUnit, object MeasurePointValues, string MeasurePointValueQuality)
        {
            if (m_RecordingValueChangedDelegate != null)
                m_RecordingValueChangedDelegate(RecordingNumber, MeasurePointValueIDs, TimeStamps, MeasurePointValueUnit, MeasurePointValues, MeasurePointValueQuality);
        }

        public void MeasurePointListChanged (int TimeStamp, object MeasurePointIDs, object MeasurePointNames, object MeasurePointUnits)
        {
            if (m_MeasurePointListChangedDelegate != null)
                m_MeasurePointListChangedDelegate(TimeStamp, MeasurePointIDs, MeasurePointNames, MeasurePointUnits);
        }

        public void RecordingFailed (int TimeStamp, short Success)
        {
            if (m_RecordingFailedDelegate != null)
                m_RecordingFailedDelegate(TimeStamp, Success);
        }

        public void MeasurePointListFailed (int TimeStamp, short Success)
        {
            if (m_MeasurePointListFailedDelegate != null)
                m_MeasurePointListFailedDelegate(TimeStamp, Success);
        }

        /// <summary>
        /// The eleven configuration values are forwarded in the order this method receives them.
        /// Reordering them would silently swap same-typed settings, such as trigger hysteresis and
        /// trigger level, which are both short.
        /// </summary>
        public void ConfigSetupChanged (int TimeStamp, ushort Config_NumberOfChannels, ushort Config_RecordingBufferCount, ushort Config_PreTriggerSamplingsCount, byte Config_TriggerMode, double Config_SamplingRate, ushort Config_TriggerMeasurePoint, short Config_TriggerHysteresis, short Config_TriggerLevel, ushort Config_OscilloscopeDataXSize, ushort Config_OscilloscopeDataYSize)
        {
            if (m_ConfigSetupChangedDelegate != null)
                m_ConfigSetupChangedDelegate(TimeStamp, Config_NumberOfChannels, Config_RecordingBufferCount, Config_PreTriggerSamplingsCount, Config_TriggerMode, Config_SamplingRate, Config_TriggerMeasurePoint, Config_TriggerHysteresis, Config_TriggerLevel, Config_OscilloscopeDataXSize, Config_OscilloscopeDataYSize);
        }

        public void ConfigSetupFailed (int TimeStamp, short Success)
        {
            if (m_ConfigSetupFailedDelegate != null)
                m_ConfigSetupFailedDelegate(TimeStamp, Success);
        }

        /// <summary>
        /// Only code in this assembly can create helpers. The explicit null and zero assignments
        /// match the defaults the runtime already gives fields.
        /// </summary>
        internal IDDriveOscilloscopeEvents_SinkHelper() : base()
        {
            m_dwCookie = 0;
            m_SamplingStartedDelegate = null;
            m_SamplingStoppedDelegate = null;
            m_ConfigSetupFinishedDelegate = null;
            m_RecordingStartedDelegate = null;
            m_RecordingStoppedDelegate = null;
            m_RecordingCompletedDelegate = null;
            m_RecordingValueChangedDelegate = null;
            m_MeasurePointListChangedDelegate = null;
            m_RecordingFailedDelegate = null;
            m_MeasurePointListFailedDelegate = null;
            m_ConfigSetupChangedDelegate = null;
            m_ConfigSetupFailedDelegate = null;
        }
    }
}
