/*
 * A COM event sink for the catalog interface: when the source calls DirectoryItem, the five item
 * values are handed unchanged to the one stored delegate, or dropped when none is set.
 */
using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
	/// <summary>
	/// With ClassInterfaceType.None, COM sees only the implemented event interface and no generated
	/// class interface.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((System.Int16)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden))]
	public sealed class IDCatalogEvents_SinkHelper : IDCatalogEvents
	{
		public IDCatalogEvents_DirectoryItemEventHandler m_DirectoryItemDelegate;
		public int m_dwCookie;

		public void DirectoryItem(short ItemType, string FileName, int Size, System.DateTime Modified, string Comment)
		{
			if (null != m_DirectoryItemDelegate)
			{
				m_DirectoryItemDelegate.Invoke(ItemType, FileName, Size, Modified, Comment);
			}
			else
			{
				return;
			}
		}

		internal IDCatalogEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_DirectoryItemDelegate = null;
		}
	}
} // CydeRio
