using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace CydeRio
{
	/// <summary>
	/// Interface defintion for Interface IDGroupManager
	/// </summary>
	[DefaultMember("_Handle")]
	[ComImport]
	[Guid("6F298766-EB69-4255-A31A-789C6C3844CD")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDGroupManager
	{
	  /// <summary>
	  /// The group manager's handle (the default member) that every component's Init takes.
	  /// </summary>
	  [DispId(0)]
	  int _Handle { [DispId(0)] get; }
	  /// <summary>
	  /// The flag is an int rather than a bool, so callers pass a number, not a managed boolean.
	  /// </summary>
	  [DispId(5)]
	  void LockAllEvents(int bLock);
	  [DispId(6)]
	  short FriendlyAttach(int groupManagerHandle);
	  [DispId(7)]
	  double GetTaskTimeSlowFactor();
	}
}
