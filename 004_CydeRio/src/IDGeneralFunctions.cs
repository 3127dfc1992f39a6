/*
 * Declares the COM dispatch interface for sending commands to the CNC and PLC. Each call goes
 * through IDispatch by its DispId, so those numbers must match the server's; the order of the
 * members does not matter. Init takes an int group manager handle, just as IDInterpo and
 * IDMainCncData do. Several calls return a short status, and string arguments are passed as BSTRs.
 */
using System;
using System.Runtime.InteropServices;
namespace CydeRio
{
/// <summary>
	  /// Interface defintion for Interface IDGeneralFunctions
	  /// </summary>
	  [ComImport]
	  [Guid("8B007959-41FA-4469-ACED-E02A94AA3151")]
	  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
	  public interface IDGeneralFunctions
	  {
		[DispId(5)]
	    short AdoptMachinparameter(short number);
		[DispId(6)]
	    void WriteJogIncrement(short increment);
		[DispId(7)]
	    void WriteCncMode(short mode, short bIndependentGroup);
		[DispId(8)]
	    short WriteVariable([MarshalAs(UnmanagedType.BStr)] string szIdentifier, int nValue);
		[DispId(9)]
	    short ConvertBin2Exception([MarshalAs(UnmanagedType.BStr)] string szFilenameIn, [MarshalAs(UnmanagedType.BStr)] string szFilenameOut);
		[DispId(10)]
	    void CncStart();
		[DispId(11)]
	    void CncStop();
		[DispId(12)]
	    void CncReset();
		[DispId(13)]
	    void PlcRun();
		[DispId(14)]
	    void PlcStop();
		[DispId(15)]
	    void PlcInit(short nType);
		[DispId(16)]
	    void Connect(short bConn);
		[DispId(17)]
	    short ActivateProgram(int nProgram, short bIndependentGroup);
		[DispId(18)]
	    short Init(int groupManagerHandle);
		[DispId(19)]
	    short ClearCncMemory(short area);
		[DispId(20)]
	    short CncReboot();
	  }
}
