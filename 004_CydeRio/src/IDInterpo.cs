/*
 * Declares the dispatch interface of the Interpo component: Init takes the group manager handle,
 * while FireValues, FireAll and Close take no arguments and return nothing.
 */
using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
	/// <summary>
	/// Interface defintion for Interface IDInterpo
	/// </summary>
	[ComImport]
	[Guid("BCF3A416-7DE8-4AE0-AEB6-FEBC4F5414A3")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDInterpo
	{
		[DispId(3)]
		short Init(int groupManagerHandle);
		[DispId(4)]
		void FireValues();
		[DispId(5)]
		void FireAll();
		[DispId(6)]
		void Close();
	}
}
