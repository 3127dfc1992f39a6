/*
 * COM sink for the IDCurrentBlockEvents interface: ValuesChanged forwards its four arguments to
 * the stored delegate, or ignores the call when none is set, and m_dwCookie keeps the advise
 * cookie for unadvising.
 */
namespace CydeRio
{
	using System.Runtime.InteropServices;


	[
		TypeLibType(TypeLibTypeFlags.FHidden)
	]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDCurrentBlockEvents_SinkHelper : IDCurrentBlockEvents
	{
        public IDCurrentBlockEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;

        public int m_dwCookie;

		public void ValuesChanged(string text, int lSequence, int lStatus, int lNumber)
		{
            if (this.m_ValuesChangedDelegate != null)
            {
                this.m_ValuesChangedDelegate(text, lSequence, lStatus, lNumber);
            }
		}

		internal IDCurrentBlockEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ValuesChangedDelegate = null;
		}
	}
}
