using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Dalnolix.Wtr.Config.Entity;

namespace Dalnolix.Wtr.Config.Service;

/// <summary>
/// Static entry point; all state is shared across the process.
/// </summary>
public class WtrCfgSrv
{
	public enum ErrCode
	{
		None,
		Eqp,
		Connect,
		ReadWrite,
		Check,
		Version,
		Hardware,
		Cancel,
		Licence,
		Password,
		NotReady
	}

	internal static EqpIdentColeccion m_ColeccionEquipos;

	internal static EqpIdent m_EqpIdent;

	internal static ErrCode m_LastErrCode;

	internal static List<WtqStatus> m_WiTraqList;

	/// <summary>
	/// Native init and timeouts run once, before the first use of any static member.
	/// </summary>
	static WtrCfgSrv()
	{
		Module1.RWXInit();
		Module1.RWXTimeOut(1000u, 250u, 10u);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	public static bool CfgVersionSupported(uint CfgVersion)
	{
		return Module1.EqpCfgVersionCheck(CfgVersion);
	}

	/// <summary>
	/// A change is allowed only between identical versions; for example, 3 to 3 is true and 3 to 4
	/// is false.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	public static bool CfgVersionChangeSupported(uint SrcCfgVer, uint DstCfgVer)
	{
		if (SrcCfgVer != DstCfgVer)
		{
			return false;
		}
		return true;
	}

	/// <summary>
	/// May return null, so callers must check before casting to a concrete config.
	/// </summary>
	public static EqpConfig? CfgDflt(uint CfgVer)
	{
		return Module1.EqpConfigDft(CfgVer);
	}

	/// <summary>
	/// eqp must not be null; its ConfigVersion picks the default.
	/// </summary>
	public static EqpConfig? CfgDflt(EqpIdent eqp)
	{
		return Module1.EqpConfigDft(eqp.ConfigVersion);
	}

	public static List<WtqStatus>? WiTraqList => m_WiTraqList;

	public static ErrCode LastErrCode => m_LastErrCode;

	/// <summary>
	/// Repeats the static constructor's setup with the same timeouts, so both must be changed
	/// together.
	/// </summary>
	private static void Init()
	{
		Module1.RWXInit();
		Module1.RWXTimeOut(1000u, 250u, 10u);
	}
}
