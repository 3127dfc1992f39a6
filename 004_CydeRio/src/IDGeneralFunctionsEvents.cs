/*
 * Declares the dispatch interface on which the server raises events, plus one .NET delegate per
 * event with the same parameters. Most events carry only a short error code, and many share their
 * names with calls in IDGeneralFunctions, such as JogIncrementWritten and WriteJogIncrement, or
 * OnCncStart and CncStart. GlobalErrorHandler instead brings error text with two numbers. The
 * DispIds here are numbered separately from those of IDGeneralFunctions, so the same number names
 * different members in each interface.
 */
using System;
using System.Runtime.InteropServices;
namespace CydeRio
{
/// <summary>
	/// Interface defintion for Interface IDGeneralFunctionsEvents
	/// </summary>
	[ComImport]
	[Guid("732D66B2-D171-4CB6-9337-FAA0230F98FC")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDGeneralFunctionsEvents
	{
	  [DispId(1)]
	  void AdoptMachinparameterWritten(short errorcode);
	  [DispId(2)]
	  void JogIncrementWritten(short errorcode);
	  [DispId(3)]
	  void CncModeWritten(short errorcode);
	  [DispId(4)]
	  void VariableWritten(short errorcode);
	  [DispId(5)]
	  void OnCncStart(short errorcode);
	  [DispId(6)]
	  void OnCncStop(short errorcode);
	  [DispId(7)]
	  void OnCncReset(short errorcode);
	  [DispId(8)]
	  void OnPlcRun(short errorcode);
	  [DispId(9)]
	  void OnPlcStop(short errorcode);
	  [DispId(10)]
	  void OnPlcInit(short errorcode);
	  [DispId(11)]
	  void ProgramActivated(short nErrorcode);
	  [DispId(12)]
	  void GlobalErrorHandler([MarshalAs(UnmanagedType.BStr)] string sError, short nTextNumber, short nCncNumber);
	  [DispId(13)]
	  void OnClearCncMemory(short errorcode);
	  [DispId(14)]
	  void OnCncReboot(short errorcode);
	}

	/// <summary>
	/// ComVisible(false) keeps these delegates out of COM, so they serve only as .NET handler
	/// types, one for each event method above with the same parameters. A signature change there
	/// must be repeated here.
	/// </summary>
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_AdoptMachinparameterWrittenEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_CncModeWrittenEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_VariableWrittenEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnCncStartEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnCncStopEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnCncResetEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnPlcRunEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnPlcStopEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnPlcInitEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_ProgramActivatedEventHandler(short nErrorcode);
	/// <summary>
	/// Keeps the same BStr marshaling as the interface method, so the string parameter is handled
	/// identically in both places.
	/// </summary>
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler([MarshalAs(UnmanagedType.BStr)] string sError, short nTextNumber, short nCncNumber);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnClearCncMemoryEventHandler(short errorcode);
	[ComVisible(false)]
	public delegate void IDGeneralFunctionsEvents_OnCncRebootEventHandler(short errorcode);
}
