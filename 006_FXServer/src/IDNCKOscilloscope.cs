/*
 * Declares a dual COM interface with Init, which takes a group manager handle, and Close, plus two
 * ConfigSetup variants and start and stop calls for sampling and recording. Each of the
 * configuration, sampling and recording calls takes an int lHandle and returns an int. No member
 * uses PreserveSig, so a failing HRESULT surfaces as a COMException.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [Guid("17B938A1-9D8F-4727-9E20-A4FE8655BFFB")]
    [TypeLibType(4288)]
    public interface IDNCKOscilloscope {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        short Init([In] int groupManagerHandle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void Close();

        /// <summary>
        /// The parameter types fix the native widths: SampleTime and PostTriggerSample are unsigned
        /// 16-bit, and TriggerCommand and TriggerParameterChannel are bytes. An unchecked cast
        /// wraps, so (ushort)70000 is 4464 and (byte)300 is 44. TraceParameter and
        /// TraceParameterChannel are passed as VARIANTs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        int ConfigSetup([In] int lHandle, [In] ushort SampleTime, [In] byte TriggerCommand, [In] int TriggerParameter, [In] byte TriggerParameterChannel, [In] int ThresholdValue, [In] ushort PostTriggerSample, [In][MarshalAs(UnmanagedType.Struct)] object TraceParameter, [In][MarshalAs(UnmanagedType.Struct)] object TraceParameterChannel);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        int SamplingStart([In] int lHandle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        int SamplingStop([In] int lHandle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        int RecordingStart([In] int lHandle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        int RecordingStop([In] int lHandle);

        /// <summary>
        /// ConfigSetup2 matches ConfigSetup in every parameter except ThresholdValue, which is a
        /// double here instead of an int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        int ConfigSetup2([In] int lHandle, [In] ushort SampleTime, [In] byte TriggerCommand, [In] int TriggerParameter, [In] byte TriggerParameterChannel, [In] double ThresholdValue, [In] ushort PostTriggerSample, [In][MarshalAs(UnmanagedType.Struct)] object TraceParameter, [In][MarshalAs(UnmanagedType.Struct)] object TraceParameterChannel);
    }
}
