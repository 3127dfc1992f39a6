/*
 * Declares a dual COM interface bound by GUID, with dispatch ids starting at 5; late-bound callers
 * use these ids, while early-bound calls depend on the declaration order of the three members.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer
{
	[ComImport]
	[Guid("332D53A6-5518-4549-A8DF-712603DBDD89")]
	[TypeLibType(4288)]
	public interface IDReadSystemMessage
	{
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		short Init([In] int groupManagerHandle);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void Close();

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Native)]
		void FireAll();
	}

}
