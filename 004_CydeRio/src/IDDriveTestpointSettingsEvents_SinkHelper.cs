/*
 * A COM sink for the settings events: each callback is passed unchanged to its delegate field, and
 * a callback whose field is null does nothing.
 */
using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((System.Int16)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden))]
	public sealed class IDDriveTestpointSettingsEvents_SinkHelper : IDDriveTestpointSettingsEvents
	{
		public IDDriveTestpointSettingsEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		public IDDriveTestpointSettingsEvents_SettingsWrittenEventHandler m_SettingsWrittenDelegate;
		/// <summary>
		/// Holds the Advise cookie so the provider can later unadvise this sink; it stays 0 until
		/// the provider sets it.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// This is a no-op on sinks created for SettingsWritten, since those leave this delegate
		/// null.
		/// </summary>
		public void ValueChanged(object vtArrayIndex, object vtArrayValues)
		{
			if (null != m_ValueChangedDelegate)
			{
				m_ValueChangedDelegate.Invoke(vtArrayIndex, vtArrayValues);
			}
			else
			{
				return;
			}
		}

		/// <summary>
		/// This forwards the server's short error code as is, and is a no-op on sinks created for
		/// ValueChanged.
		/// </summary>
		public void SettingsWritten(short errorcode)
		{
			if (null != m_SettingsWrittenDelegate)
			{
				m_SettingsWrittenDelegate.Invoke(errorcode);
			}
			else
			{
				return;
			}
		}

		internal IDDriveTestpointSettingsEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
			m_SettingsWrittenDelegate = null;
		}
	}
} // CydeRio
