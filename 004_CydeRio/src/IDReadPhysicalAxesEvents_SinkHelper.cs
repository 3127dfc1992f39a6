/*
 * Acts as the COM sink for physical-axes ValueChanged calls. It forwards both arguments to its
 * delegate when one is set. IDReadPhysicalAxesEvents_EventProvider creates one per handler and
 * stores its handler and Advise cookie in these fields.
 */
using CydeRio;
using System;
using System.Runtime.InteropServices;
namespace CydeRio
{
	[ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDReadPhysicalAxesEvents_SinkHelper : IDReadPhysicalAxesEvents
	{
		public IDReadPhysicalAxesEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		public int m_dwCookie;
		public void ValueChanged(object vtArrayIndex, object vtArrayValues)
		{
			if (this.m_ValueChangedDelegate != null)
			{
				this.m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
			}
		}
		internal IDReadPhysicalAxesEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
		}
	}
}
