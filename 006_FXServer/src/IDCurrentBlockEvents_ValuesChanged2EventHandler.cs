/*
 * Handler delegate matching ValuesChanged2, with sText marshalled as a BSTR and four int values.
 */
using System.Runtime.InteropServices;
namespace FXServer
{
	[ComVisible(false)]
	public delegate void IDCurrentBlockEvents_ValuesChanged2EventHandler([In][MarshalAs(UnmanagedType.BStr)] string sText, [In] int lSequence, [In] int lStatus, [In] int lNumber, [In] int lLineNumber);
}
