/*
 * COM sink for the IDProgStatusEvents interface: ValuesChanged passes names and values to the
 * stored delegate when one is set and otherwise does nothing, while m_dwCookie holds the advise
 * cookie for unadvising.
 */
namespace CydeRio
{
	using System.Runtime.InteropServices;


	[TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
	public sealed class IDProgStatusEvents_SinkHelper : IDProgStatusEvents
	{
        public IDProgStatusEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;

        public int m_dwCookie;

		public void ValuesChanged(object names, object values)
		{
            if (this.m_ValuesChangedDelegate != null)
            {
                this.m_ValuesChangedDelegate(names, values);
            }
		}

		internal IDProgStatusEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ValuesChangedDelegate = null;
		}
	}        
}
