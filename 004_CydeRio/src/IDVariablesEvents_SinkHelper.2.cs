/*
 * A COM sink for the variables events that hands each callback unchanged to its delegate field, or
 * ignores it when that field is null.
 */
using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((System.Int16)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden))]
	public sealed class IDVariablesEvents_SinkHelper : IDVariablesEvents
	{
		public IDVariablesEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		public IDVariablesEvents_VariableWrittenEventHandler m_VariableWrittenDelegate;
		/// <summary>
		/// Holds the Advise cookie the provider later passes to Unadvise; it stays 0 until set.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// This passes the index and value arrays on, and is a no-op on sinks created for
		/// VariableWritten.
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
		/// Passes the short write result on as is. Sinks created for ValueChanged leave this
		/// delegate null and ignore the call.
		/// </summary>
		public void VariableWritten(short WriteResult)
		{
			if (null != m_VariableWrittenDelegate)
			{
				m_VariableWrittenDelegate.Invoke(WriteResult);
			}
			else
			{
				return;
			}
		}

		internal IDVariablesEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
			m_VariableWrittenDelegate = null;
		}
	}
} // CydeRio
