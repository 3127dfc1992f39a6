/*
 * Declares the dispatch interface that reports CNC configuration. Version and identifier strings
 * come back as BSTRs, counts and precisions as int or short, option checks as bool, and several
 * results as VARIANTs returned in an object. Init takes the group manager handle like the other
 * components, and Reload and Init return a short status. DispIds start at 3 and must stay equal to
 * the server's.
 */
using System;
using System.Runtime.InteropServices;

namespace CydeRio
{
/// <summary>
	/// Interface defintion for Interface IDMainCncData
	/// </summary>
	[ComImport]
	[Guid("2065D547-D088-4F5B-ADDD-8A2FC2663555")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDMainCncData
	{
	  [DispId(3)]
	  short Reload();
	  [DispId(4)]
	  [return: MarshalAs(UnmanagedType.BStr)]
	  string GetServerVersion();
	  [DispId(5)]
	  [return: MarshalAs(UnmanagedType.BStr)]
	  string GetCncIdentifier();
	  [DispId(6)]
	  [return: MarshalAs(UnmanagedType.BStr)]
	  string GetCncVersion();
	  [DispId(7)]
	  int GetAffairNumber();
	  [DispId(8)]
	  int GetParameter(short Parameter, short n);
	  [DispId(9)]
	  short GetCncGroupNumber();
	  [DispId(10)]
	  short GetPlcGroupNumber();
	  [DispId(11)]
	  int GetLinearPrecision();
	  [DispId(12)]
	  int GetRotatePrecision();
	  [DispId(13)]
	  short GetFeedOverrideMin(short nGroup);
	  [DispId(14)]
	  short GetFeedOverrideMax(short nGroup);
	  [DispId(15)]
	  short GetSpindleOverrideMin(short number);
	  [DispId(16)]
	  short GetSpindleOverrideMax(short number);
	  [DispId(17)]
	  bool IsUpdated();
	  [DispId(18)]
	  bool IsMillingMachine(short nGroup);
	  /// <summary>
	  /// Unlike the bool queries around it, IsRotationAxis returns a short, so callers compare it
	  /// with a number rather than treating it as a bool.
	  /// </summary>
	  [DispId(19)]
	  short IsRotationAxis(short nGroup, short nAxis);
	  [DispId(20)]
	  short GetPhysicalAxisNumber(short nGroup, short nAxis);
	  [DispId(21)]
	  short GetSystemInitError();
	  [DispId(22)]
	  short GetNewExceptionFlag();
	  [DispId(23)]
	  [return: MarshalAs(UnmanagedType.BStr)]
	  string GetCncProcessorType();
	  [DispId(24)]
	  bool HasSystemOptionDupicatedAxis();
	  [DispId(25)]
	  bool HasSystemOptionTool255();
	  [DispId(26)]
	  bool HasSystemOptionTurningOnMilling();
	  [DispId(27)]
	  bool IsXDiameterAxis(short nGroup);
	  [DispId(28)]
	  bool IsUDiameterAxis(short nGroup);
	  [DispId(29)]
	  bool HasSystemOptionAxiumPowerHMI();
	  [DispId(30)]
	  short Init(int groupManagerHandle);
	  [DispId(31)]
	  bool IsDigitalAxisAvailable();
	  /// <summary>
	  /// UnmanagedType.Struct makes the return value a VARIANT, so the caller receives an object
	  /// and must check its runtime type before casting; the same holds for the other object
	  /// results below.
	  /// </summary>
	  [DispId(32)]
	  [return: MarshalAs(UnmanagedType.Struct)]
	  object GetHardwareIdentification();
	  [DispId(33)]
	  bool HasSystemOptionGraphic1();
	  [DispId(34)]
	  bool HasSystemOptionGraphic2();
	  [DispId(35)]
	  short GetModaxNumber();
	  [DispId(36)]
	  [return: MarshalAs(UnmanagedType.Struct)]
	  object GetModaxAxis(short modax);
	  [DispId(37)]
	  [return: MarshalAs(UnmanagedType.Struct)]
	  object GetDriveAvailable();
	  [DispId(38)]
	  [return: MarshalAs(UnmanagedType.Struct)]
	  object GetDriveRevision(short driveId);
	  [DispId(39)]
	  [return: MarshalAs(UnmanagedType.Struct)]
	  object GetDataComplete();
	  [DispId(40)]
	  [return: MarshalAs(UnmanagedType.Struct)]
	  object GetDriveComplete();
	}
}
