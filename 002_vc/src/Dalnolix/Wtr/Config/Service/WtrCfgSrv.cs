using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Threading;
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

	internal static List<WtqStatus>? m_WiTraqList;

	/// <summary>
	/// The image of the last firmware file loaded, for the next update.
	/// </summary>
	internal static byte[]? m_FwImage;

	/// <summary>
	/// Where the running sensor list talks to its router; a sensor update goes the same way.
	/// </summary>
	internal static string? m_MotorIp;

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
	/// One request to the device eqp, with its password where it has one. Midway, when answers
	/// were already had, no answer is ReadWrite rather than Connect.
	/// </summary>
	private static byte[]? Ask(EqpIdent eqp, string? ip, byte cmd, byte[]? payload, bool midway = false)
	{
		byte[]? data = Module1.Exchange(ip, cmd, eqp.NumSerie, eqp.PswdEnable ? eqp.PswdValue : 0u, payload, out ErrCode err, out _);
		m_LastErrCode = midway && err == ErrCode.Connect ? ErrCode.ReadWrite : err;
		return data;
	}

	/// <summary>
	/// Every device that answers at ip, or at the search address where ip is empty; null only when
	/// the search could not be sent.
	/// </summary>
	public static EqpIdentColeccion? NetSearch(string? ip)
	{
		List<(byte[] Data, IPAddress From)>? found = Module1.Search(ip);
		if (found == null)
		{
			m_LastErrCode = ErrCode.Connect;
			return null;
		}
		m_ColeccionEquipos = new EqpIdentColeccion();
		foreach ((byte[] data, IPAddress from) in found)
		{
			EqpIdent eqp = new EqpIdent();
			try
			{
				Module1.ReadIdent(Module1.Reader(data), eqp);
			}
			catch (EndOfStreamException)
			{
				continue;
			}
			eqp.Ip = from.ToString();
			m_ColeccionEquipos.Add(eqp);
		}
		m_LastErrCode = ErrCode.None;
		return m_ColeccionEquipos;
	}

	/// <summary>
	/// Asks the device whose serial is eqp.NumSerie and refreshes every field of eqp.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	public static bool NetIdent(EqpIdent eqp, string? ip)
	{
		byte[]? data = Module1.Exchange(ip, Module1.Ident, eqp.NumSerie, 0u, null, out m_LastErrCode, out IPAddress? from);
		if (data == null)
		{
			return false;
		}
		try
		{
			Module1.ReadIdent(Module1.Reader(data), eqp);
		}
		catch (EndOfStreamException)
		{
			m_LastErrCode = ErrCode.Check;
			return false;
		}
		eqp.Ip = from!.ToString();
		m_EqpIdent = eqp;
		return true;
	}

	public static EqpConfig? CfgRead(EqpIdent eqp, string? ip)
	{
		byte[]? data = Ask(eqp, ip, Module1.CfgRd, null);
		return data == null ? null : Module1.CfgParse(data, 0, data.Length, out m_LastErrCode);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	public static bool CfgWrite(EqpIdent eqp, WtrConfig cfg, string? ip)
	{
		return Ask(eqp, ip, Module1.CfgWr, Module1.CfgBytes(cfg)) != null;
	}

	/// <summary>
	/// Reads a .cfx file: ReadWrite when it can't be read, Check when malformed, Version when newer.
	/// </summary>
	public static EqpConfig? CfgRead(string fileName)
	{
		return Module1.CfxRead(fileName, out m_LastErrCode);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	public static bool CfgWrite(string fileName, WtrConfig cfg)
	{
		bool ok = Module1.CfxWrite(fileName, cfg);
		m_LastErrCode = ok ? ErrCode.None : ErrCode.ReadWrite;
		return ok;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	public static bool SetWrite(EqpIdent eqp, uint serial, uint pcbIdent, string? ip)
	{
		return Ask(eqp, ip, Module1.SetWr, Module1.Record(w =>
		{
			w.Write(serial);
			w.Write(pcbIdent);
		})) != null;
	}

	/// <summary>
	/// Reads a .fir file; its image stays here for the next update.
	/// </summary>
	public static FirmEty? FirmwareLoad(string fileName)
	{
		return Module1.FirRead(fileName, out m_FwImage, out m_LastErrCode);
	}

	/// <summary>
	/// The start request, the kept image in chunks (progress maps each percent) and the end.
	/// </summary>
	private static bool Send(EqpIdent eqp, string? ip, byte start, byte[] header, BackgroundWorker bw, Func<int, int> progress)
	{
		byte[]? image = m_FwImage;
		if (image == null)
		{
			m_LastErrCode = ErrCode.Check;
			return false;
		}
		if (Ask(eqp, ip, start, header) == null)
		{
			return false;
		}
		for (int off = 0; off < image.Length; off += Module1.Chunk)
		{
			if (bw.CancellationPending)
			{
				m_LastErrCode = ErrCode.Cancel;
				return false;
			}
			int n = Math.Min(Module1.Chunk, image.Length - off);
			byte[] chunk = Module1.Record(w =>
			{
				w.Write(off);
				w.Write(image, off, n);
			});
			if (Ask(eqp, ip, (byte)(start + 1), chunk, true) == null)
			{
				return false;
			}
			bw.ReportProgress(progress((off + n) * 100 / image.Length));
		}
		return Ask(eqp, ip, (byte)(start + 2), null, true) != null;
	}

	/// <summary>
	/// Sends the image that FirmwareLoad kept to the router: progress 0 to 100, then 1000 when it
	/// restarts.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	public static bool FirmwareUpdate(EqpIdent eqp, FirmEty fw, BackgroundWorker bw, string? ip)
	{
		bw.ReportProgress(0);
		if (!Send(eqp, ip, Module1.FwStart, Module1.Record(w => Module1.WriteFw(w, fw)), bw, p => p))
		{
			return false;
		}
		bw.ReportProgress(1000);
		return true;
	}

	/// <summary>
	/// Reads the router's sensor list into WiTraqList (progress 4, again when it changes) and polls
	/// each sensor's status (progress 5 on a change) until bw is cancelled.
	/// </summary>
	public static void WiTraqStatusMotor(EqpIdent eqp, BackgroundWorker bw, string? ip)
	{
		m_MotorIp = ip;
		m_WiTraqList = null;
		bool answered = false;
		while (!bw.CancellationPending)
		{
			byte[]? data = Ask(eqp, ip, Module1.WtqList, null, answered);
			if (data == null)
			{
				return;
			}
			answered = true;
			List<WtqStatus> list = Module1.ReadWtqList(data);
			if (m_WiTraqList == null || !list.ConvertAll(x => (x.Channel, x.NumSerie, x.Name)).SequenceEqual(m_WiTraqList.ConvertAll(x => (x.Channel, x.NumSerie, x.Name))))
			{
				m_WiTraqList = list;
				bw.ReportProgress(4);
			}
			bool changed = false;
			foreach (WtqStatus wtq in m_WiTraqList)
			{
				byte[]? sts = Ask(eqp, ip, Module1.WtqSts, BitConverter.GetBytes(wtq.Channel), true);
				if (sts != null)
				{
					changed |= wtq.UpdSet(Module1.Reader(sts));
				}
				else if (m_LastErrCode == ErrCode.ReadWrite)
				{
					return;
				}
			}
			if (changed)
			{
				bw.ReportProgress(5);
				m_WiTraqList.ForEach(x => x.UpdClr());
			}
			for (int i = 0; i < 5 && !bw.CancellationPending; i++)
			{
				Thread.Sleep(50);
			}
		}
		m_LastErrCode = ErrCode.None;
	}

	/// <summary>
	/// Updates one sensor through the router the sensor list talks to, reporting the phases:
	/// 10000, 20000 + percent to the router, 30000, 31000 + seconds to wait, 32000 + percent to the
	/// sensor, 33000 updating, 34000 restarting.
	/// </summary>
	public static ErrCode FirmwareUpdate(WtqStatus wtq, EqpIdent eqp, FirmEty fw, BackgroundWorker bw)
	{
		string? ip = m_MotorIp;
		bw.ReportProgress(10000);
		bw.ReportProgress(20000);
		if (!Send(eqp, ip, Module1.WtqFwStart, Module1.Record(w =>
		{
			w.Write(wtq.NumSerie);
			Module1.WriteFw(w, fw);
		}), bw, p => 20000 + p))
		{
			return m_LastErrCode;
		}
		bw.ReportProgress(30000);
		while (true)
		{
			bool cancel = bw.CancellationPending;
			byte[]? state = Ask(eqp, ip, Module1.WtqFwState, new byte[] { (byte)(cancel ? 1 : 0) }, true);
			if (state == null || cancel)
			{
				return m_LastErrCode = state == null ? m_LastErrCode : ErrCode.Cancel;
			}
			if (state[0] == 5)
			{
				return ErrCode.None;
			}
			bw.ReportProgress(state[0] switch
			{
				1 => 31000 + state[1],
				2 => 32000 + state[1],
				3 => 33000,
				_ => 34000
			});
			Thread.Sleep(200);
		}
	}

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
