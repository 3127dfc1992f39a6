/*
 * COM sink for the IDPositionEvents interface: each of its six methods forwards axes and values to
 * its own delegate field when that field is set, and ignores the call otherwise. The event
 * provider fills one delegate field per sink and stores the cookie after advising.
 */
namespace CydeRio
{
	using System.Runtime.InteropServices;


	/// <summary>
	/// Hidden in type libraries and given no class interface, so COM reaches the sink only through
	/// the implemented event interface.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
	public sealed class IDPositionEvents_SinkHelper : IDPositionEvents
	{
        public IDPositionEvents_ValidAxisChangedEventHandler m_ValidAxisChangedDelegate;

        public IDPositionEvents_PositionChangedEventHandler m_PositionChangedDelegate;

        public IDPositionEvents_DeltaChangedEventHandler m_DeltaChangedDelegate;

        public IDPositionEvents_OffsetChangedEventHandler m_OffsetChangedDelegate;

        public IDPositionEvents_EndposChangedEventHandler m_EndposChangedDelegate;

        public IDPositionEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;

        /// <summary>
        /// Advise cookie; it stays 0 until the provider stores the value that Advise returned.
        /// </summary>
        public int m_dwCookie;

		/// <summary>
		/// axes and values are passed on unchanged, as untyped objects, to the delegate.
		/// </summary>
		public void ValidAxisChanged(object axes, object values)
		{
            if (this.m_ValidAxisChangedDelegate != null)
            {
                this.m_ValidAxisChangedDelegate(axes, values);
            }
		}

		public void PositionChanged(object axes, object values)
		{
            if (this.m_PositionChangedDelegate != null)
            {
                this.m_PositionChangedDelegate(axes, values);
            }
		}

		public void DeltaChanged(object axes, object values)
		{
            if (this.m_DeltaChangedDelegate != null)
            {
                this.m_DeltaChangedDelegate(axes, values);
            }
		}

		public void OffsetChanged(object axes, object values)
		{
            if (this.m_OffsetChangedDelegate != null)
            {
                this.m_OffsetChangedDelegate(axes, values);
            }
		}

		public void EndposChanged(object axes, object values)
		{
            if (this.m_EndposChangedDelegate != null)
            {
                this.m_EndposChangedDelegate(axes, values);
            }
		}

		public void ValuesChanged(object axes, object values)
		{
            if (this.m_ValuesChangedDelegate != null)
            {
                this.m_ValuesChangedDelegate(axes, values);
            }
		}

		/// <summary>
		/// Internal, so only this assembly creates sinks; all fields start cleared, so events
		/// without a delegate are ignored.
		/// </summary>
		internal IDPositionEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ValidAxisChangedDelegate = null;
			this.m_PositionChangedDelegate = null;
			this.m_DeltaChangedDelegate = null;
			this.m_OffsetChangedDelegate = null;
			this.m_EndposChangedDelegate = null;
			this.m_ValuesChangedDelegate = null;
		}
	}
}
