using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
	/// <summary>
	/// This is the COM sink for one subscription, hidden from type libraries.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((System.Int16)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden))]
	public sealed class IDEndPositionEvents_SinkHelper : IDEndPositionEvents
	{
		public IDEndPositionEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		/// <summary>
		/// This holds the advise cookie that the provider uses to unadvise this sink.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// It forwards the index and value arrays as is; without a handler the call is ignored.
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

		internal IDEndPositionEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
		}
	}
} // CydeRio
