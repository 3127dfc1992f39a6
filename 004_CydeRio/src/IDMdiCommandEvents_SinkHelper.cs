/*
 * COM sink for the IDMdiCommandEvents interface: CommandWritten passes its result to the stored
 * delegate when one is set, and m_dwCookie keeps the advise cookie for unadvising.
 */
namespace CydeRio
{
	using System.Runtime.InteropServices;


	[TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
	public sealed class IDMdiCommandEvents_SinkHelper : IDMdiCommandEvents
	{
        public IDMdiCommandEvents_CommandWrittenEventHandler m_CommandWrittenDelegate;

        public int m_dwCookie;

		public void CommandWritten(short result)
		{
            if (this.m_CommandWrittenDelegate != null)
            {
                this.m_CommandWrittenDelegate(result);
            }
		}

		internal IDMdiCommandEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_CommandWrittenDelegate = null;
		}
	}
}
