/*
 * Declares the dispatch interface for group manager events and the matching .NET delegates:
 * ErrorHandler brings error text with a short number, and AssignmentChanged passes a CNC number
 * and an axis group, both as shorts.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime;

namespace CydeRio
{
	[ComImport]
	[Guid("E3698D2E-AFFB-4EC2-BBA2-F73F774033E1")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDGroupManagerEvents
	{
		[DispId(1)]
		void ErrorHandler([MarshalAs(UnmanagedType.BStr)] string sError, short nTextNumber);

		[DispId(2)]
		void AssignmentChanged(short CncNumber, short AxisGroup);
	}

	[ComVisible(false)]
	public delegate void IDGroupManagerEvents_ErrorHandlerEventHandler([MarshalAs(UnmanagedType.BStr)] string sError, short nTextNumber);

	[ComVisible(false)]
	public delegate void IDGroupManagerEvents_AssignmentChangedEventHandler(short CncNumber, short AxisGroup);
}
