using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
	/// <summary>
	/// This is the COM sink for one subscription; it exposes only the event interface and is hidden
	/// from type libraries.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((System.Int16)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden))]
	public sealed class IDDriveTestpointParameterEvents_SinkHelper : IDDriveTestpointParameterEvents
	{
		public IDDriveTestpointParameterEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		/// <summary>
		/// This holds the advise cookie that the provider uses to unadvise this sink.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// The server calls this on every change; it forwards the index and value arrays unchanged and
		/// does nothing when no handler is set.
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

		internal IDDriveTestpointParameterEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
		}
	}
} // CydeRio
