using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using Dalnolix.Wtr.Config.Entity;
using Dalnolix.Wtr.Config.Service;

namespace Dalnolix.Wtr.Config;

/// <summary>
/// The native layer: the UDP link to the devices, their records and the .cfx and .fir files.
/// Numbers are little-endian; a text is a fixed field of single bytes, padded with NUL.
/// Link: one datagram a request, one an answer, on UDP port <see cref="Port"/>.
///   Request: command u8, serial u32 (0: every device), password u32, sequence u16, payload.
///   Answer: command | 0x80 u8, code u8, serial u32, sequence u16, payload.
///   Codes: 0 done, 1 refused, 2 password, 3 licence, 4 hardware, 5 check, 6 version, 7 not ready.
/// Commands and payloads (request → answer):
///   1 ident → ident record; 2 cfg read → u32 cfg version, cfg record; 3 cfg write: the same;
///   4 serial: u32 serial, u32 board; 5 fw start: fw header; 6 fw data: u32 offset, bytes; 7 fw end;
///   8 sensor list → 32 × (i32 serial, name 24) for channels 1 to 32, serial 0 where none;
///   9 sensor status: u32 channel → status record;
///   10 sensor fw start: u32 sensor serial, fw header; 11 sensor fw data; 12 sensor fw end;
///   13 sensor fw state: u8 abort → u8 phase (1 waiting, 2 sending, 3 updating, 4 restarting, 5 done), u8 value.
/// Ident record: hw name 24, hw version u32, hw revision u32, fw name 24, fw version 16, fw ident u32,
///   cfg version u32, name 24, serial u32, state 16, password enabled u8, serial locked u8.
/// Cfg record (version 1): net name 16, ip auto u8, ip, mask, gateway u32, dns auto u8, dns 1 to 3 u32,
///   antenna u8, password enabled u8, password u32, 32 × (serial u32, name 24) for channels 1 to 32.
/// Status record: flags u8 (1 in, 2 rx, 4 pg, 8 lk, 16 tx), hardware 16, firmware 24, hw version u32,
///   fw ident u32, rssi, antenna, level, battery, state, progress i32.
/// Fw header: fw ident, cfg version, len 1, len 2, cs size, checksum, key u32, fw name 24, fw version 16,
///   language 16, description 128, hw name 24, hw version u32, licence serial u32, licence 5 × u16.
/// .cfx file: "WCFX", u32 cfg version, cfg record, u32 sum of every byte before it.
/// .fir file: "WFIR", u32 format version 1, fw header, image of len 1 + len 2 bytes; the checksum is the
///   sum of the first cs size bytes of the image.
/// </summary>
internal static class Module1
{
	internal const int Port = 50210;

	internal const uint CfgVersion = 1u;

	internal const uint FirVersion = 1u;

	internal const int Channels = 32;

	internal const byte Ident = 1, CfgRd = 2, CfgWr = 3, SetWr = 4, FwStart = 5, FwData = 6, FwEnd = 7;

	internal const byte WtqList = 8, WtqSts = 9, WtqFwStart = 10, WtqFwData = 11, WtqFwEnd = 12, WtqFwState = 13;

	internal const int Chunk = 1024;

	internal static readonly Encoding Text = Encoding.GetEncoding(28591);

	private static readonly WtrCfgSrv.ErrCode[] Codes =
	{
		WtrCfgSrv.ErrCode.None, WtrCfgSrv.ErrCode.Eqp, WtrCfgSrv.ErrCode.Password, WtrCfgSrv.ErrCode.Licence,
		WtrCfgSrv.ErrCode.Hardware, WtrCfgSrv.ErrCode.Check, WtrCfgSrv.ErrCode.Version, WtrCfgSrv.ErrCode.NotReady
	};

	private static readonly object Link = new object();

	private static uint SearchMs = 1000u;

	private static uint AnswerMs = 250u;

	private static uint Tries = 10u;

	private static ushort Seq;

	internal static void RWXInit()
	{
		Seq = (ushort)Environment.TickCount;
	}

	internal static void RWXTimeOut(uint SearchTime, uint AnswerTime, uint Retries)
	{
		SearchMs = SearchTime;
		AnswerMs = AnswerTime;
		Tries = Retries;
	}

	internal static unsafe string mstring(sbyte* Src, int Max)
	{
		int len = 0;
		while (len < Max && Src[len] != 0)
		{
			len++;
		}
		return new string(Src, 0, len, Text);
	}

	internal static bool EqpCfgVersionCheck(uint Version) => Version == CfgVersion;

	internal static EqpConfig? EqpConfigDft(uint Version)
	{
		return EqpCfgVersionCheck(Version) ? new WtrConfig { NetName = "WiTraq", IpAutomatica = true, DnsAutomatico = true } : null;
	}

	internal static WtrCfgSrv.ErrCode Code(byte Answer) => Answer < Codes.Length ? Codes[Answer] : WtrCfgSrv.ErrCode.Eqp;

	internal static byte Code(WtrCfgSrv.ErrCode Err) => (byte)Array.IndexOf(Codes, Err);

	// Records

	internal static void Put(BinaryWriter w, string? s, int len)
	{
		byte[] b = new byte[len];
		if (s != null)
		{
			Text.GetBytes(s, 0, Math.Min(s.Length, len - 1), b, 0);
		}
		w.Write(b);
	}

	internal static unsafe string Get(BinaryReader r, int len)
	{
		byte[] b = r.ReadBytes(len);
		if (b.Length < len)
		{
			throw new EndOfStreamException();
		}
		fixed (byte* p = b)
		{
			return mstring((sbyte*)p, len);
		}
	}

	internal static byte[] Record(Action<BinaryWriter> write)
	{
		MemoryStream ms = new MemoryStream();
		using (BinaryWriter w = new BinaryWriter(ms))
		{
			write(w);
		}
		return ms.ToArray();
	}

	internal static void WriteIdent(BinaryWriter w, EqpIdent e)
	{
		Put(w, e.HardwareName, 24);
		w.Write(e.HardwareVersion);
		w.Write(e.HardwareRevision);
		Put(w, e.FirmwareName, 24);
		Put(w, e.FirmwareVersion, 16);
		w.Write(e.FirmwareIdent);
		w.Write(e.ConfigVersion);
		Put(w, e.Nombre, 24);
		w.Write(e.NumSerie);
		Put(w, e.Estado, 16);
		w.Write(e.PswdEnable);
		w.Write(e.SetLock);
	}

	internal static void ReadIdent(BinaryReader r, EqpIdent e)
	{
		e.HardwareName = Get(r, 24);
		e.HardwareVersion = r.ReadUInt32();
		e.HardwareRevision = r.ReadUInt32();
		e.FirmwareName = Get(r, 24);
		e.FirmwareVersion = Get(r, 16);
		e.FirmwareIdent = r.ReadUInt32();
		e.ConfigVersion = r.ReadUInt32();
		e.Nombre = Get(r, 24);
		e.NumSerie = r.ReadUInt32();
		e.Estado = Get(r, 16);
		e.PswdEnable = r.ReadBoolean();
		e.SetLock = r.ReadBoolean();
	}

	internal static void WriteCfg(BinaryWriter w, WtrConfig c)
	{
		Put(w, c.NetName, 16);
		w.Write(c.IpAutomatica);
		w.Write(c.IpAddress);
		w.Write(c.SubnetMask);
		w.Write(c.DefaultGateway);
		w.Write(c.DnsAutomatico);
		w.Write(c.Dns1);
		w.Write(c.Dns2);
		w.Write(c.Dns3);
		w.Write((byte)c.Antena);
		w.Write(c.PswdEnable);
		w.Write(c.PswdValue);
		WriteWtqs(w, c);
	}

	/// <summary>
	/// The sensors of c by channel: the end of the cfg record, and the router's sensor list.
	/// </summary>
	internal static void WriteWtqs(BinaryWriter w, WtrConfig c)
	{
		for (uint chn = 1; chn <= Channels; chn++)
		{
			WtrConfig.WtqConfig? wtq = c.WiTraq.Find(x => x.Channel == chn);
			w.Write(wtq?.NumSerie ?? 0u);
			Put(w, wtq?.Name, 24);
		}
	}

	internal static WtrConfig ReadCfg(BinaryReader r)
	{
		WtrConfig c = new WtrConfig
		{
			NetName = Get(r, 16),
			IpAutomatica = r.ReadBoolean(),
			IpAddress = r.ReadUInt32(),
			SubnetMask = r.ReadUInt32(),
			DefaultGateway = r.ReadUInt32(),
			DnsAutomatico = r.ReadBoolean(),
			Dns1 = r.ReadUInt32(),
			Dns2 = r.ReadUInt32(),
			Dns3 = r.ReadUInt32(),
			Antena = (WtrConfig.EAnt)r.ReadByte(),
			PswdEnable = r.ReadBoolean(),
			PswdValue = r.ReadUInt32()
		};
		for (uint chn = 1; chn <= Channels; chn++)
		{
			uint serial = r.ReadUInt32();
			string name = Get(r, 24);
			if (serial != 0)
			{
				c.WiTraq.Add(new WtrConfig.WtqConfig { Channel = chn, NumSerie = serial, Name = name });
			}
		}
		return c;
	}

	internal static void WriteFw(BinaryWriter w, FirmEty f)
	{
		w.Write(f.FwIdent);
		w.Write(f.FwCfgVersion);
		w.Write(f.FwLen1);
		w.Write(f.FwLen2);
		w.Write(f.FwCsSize);
		w.Write(f.FwChkSum);
		w.Write(f.FwKey);
		Put(w, f.FwName, 24);
		Put(w, f.FwVersion, 16);
		Put(w, f.FwIdioma, 16);
		Put(w, f.FwDescripcion, 128);
		Put(w, f.HwName, 24);
		w.Write(f.HwVersion);
		w.Write(f.LicSn);
		for (int i = 0; i < 5; i++)
		{
			w.Write(f.LicValue != null && i < f.LicValue.Length ? f.LicValue[i] : (ushort)0);
		}
	}

	internal static FirmEty ReadFw(BinaryReader r)
	{
		FirmEty f = new FirmEty
		{
			FwIdent = r.ReadUInt32(),
			FwCfgVersion = r.ReadUInt32(),
			FwLen1 = r.ReadUInt32(),
			FwLen2 = r.ReadUInt32(),
			FwCsSize = r.ReadUInt32(),
			FwChkSum = r.ReadUInt32(),
			FwKey = r.ReadUInt32(),
			FwName = Get(r, 24),
			FwVersion = Get(r, 16),
			FwIdioma = Get(r, 16),
			FwDescripcion = Get(r, 128),
			HwName = Get(r, 24),
			HwVersion = r.ReadUInt32(),
			LicSn = r.ReadUInt32(),
			LicValue = new ushort[5]
		};
		for (int i = 0; i < 5; i++)
		{
			f.LicValue[i] = r.ReadUInt16();
		}
		return f;
	}

	internal static uint Sum(byte[] b, int count)
	{
		uint sum = 0u;
		for (int i = 0; i < count; i++)
		{
			sum += b[i];
		}
		return sum;
	}

	// Files

	internal static BinaryReader Reader(byte[] b) => new BinaryReader(new MemoryStream(b));

	internal static byte[] CfgBytes(WtrConfig Cfg) => Record(w =>
	{
		w.Write(CfgVersion);
		WriteCfg(w, Cfg);
	});

	/// <summary>
	/// Count bytes from Offset that hold a cfg version and a cfg record, and nothing more.
	/// </summary>
	internal static WtrConfig? CfgParse(byte[] b, int Offset, int Count, out WtrCfgSrv.ErrCode Err)
	{
		Err = WtrCfgSrv.ErrCode.Check;
		if (Count < 4)
		{
			return null;
		}
		if (!EqpCfgVersionCheck(BitConverter.ToUInt32(b, Offset)))
		{
			Err = WtrCfgSrv.ErrCode.Version;
			return null;
		}
		BinaryReader r = new BinaryReader(new MemoryStream(b, Offset + 4, Count - 4));
		try
		{
			WtrConfig c = ReadCfg(r);
			if (r.BaseStream.Position != r.BaseStream.Length)
			{
				return null;
			}
			Err = WtrCfgSrv.ErrCode.None;
			return c;
		}
		catch (EndOfStreamException)
		{
			return null;
		}
	}

	/// <summary>
	/// The bytes of a file that starts with Mark and a u32: ReadWrite when it can't be read, Check
	/// when it is not such a file.
	/// </summary>
	private static byte[]? ReadFile(string FileName, string Mark, out WtrCfgSrv.ErrCode Err)
	{
		try
		{
			byte[] b = File.ReadAllBytes(FileName);
			Err = WtrCfgSrv.ErrCode.Check;
			return b.Length >= 8 && Text.GetString(b, 0, 4) == Mark ? b : null;
		}
		catch (Exception)
		{
			Err = WtrCfgSrv.ErrCode.ReadWrite;
			return null;
		}
	}

	internal static WtrConfig? CfxRead(string FileName, out WtrCfgSrv.ErrCode Err)
	{
		byte[]? b = ReadFile(FileName, "WCFX", out Err);
		if (b == null || BitConverter.ToUInt32(b, b.Length - 4) != Sum(b, b.Length - 4))
		{
			return null;
		}
		return CfgParse(b, 4, b.Length - 8, out Err);
	}

	internal static bool CfxWrite(string FileName, WtrConfig Cfg)
	{
		byte[] b = Record(w =>
		{
			w.Write(Text.GetBytes("WCFX"));
			w.Write(CfgBytes(Cfg));
		});
		try
		{
			using FileStream fs = File.Create(FileName);
			fs.Write(b, 0, b.Length);
			fs.Write(BitConverter.GetBytes(Sum(b, b.Length)), 0, 4);
			return true;
		}
		catch (Exception)
		{
			return false;
		}
	}

	internal static FirmEty? FirRead(string FileName, out byte[]? Image, out WtrCfgSrv.ErrCode Err)
	{
		Image = null;
		byte[]? b = ReadFile(FileName, "WFIR", out Err);
		if (b == null)
		{
			return null;
		}
		if (BitConverter.ToUInt32(b, 4) != FirVersion)
		{
			Err = WtrCfgSrv.ErrCode.Version;
			return null;
		}
		BinaryReader r = new BinaryReader(new MemoryStream(b, 8, b.Length - 8));
		try
		{
			FirmEty f = ReadFw(r);
			long len = (long)f.FwLen1 + f.FwLen2;
			if (r.BaseStream.Length - r.BaseStream.Position != len || f.FwCsSize > len)
			{
				return null;
			}
			Image = r.ReadBytes((int)len);
			if (Sum(Image, (int)f.FwCsSize) != f.FwChkSum)
			{
				Image = null;
				return null;
			}
			Err = WtrCfgSrv.ErrCode.None;
			return f;
		}
		catch (EndOfStreamException)
		{
			return null;
		}
	}

	internal static unsafe List<WtqStatus> ReadWtqList(byte[] b)
	{
		List<WtqStatus> list = new List<WtqStatus>();
		fixed (byte* p = b)
		{
			for (int i = 0; i < Channels && (i + 1) * 28 <= b.Length; i++)
			{
				if (*(int*)(p + i * 28) != 0)
				{
					list.Add(new WtqStatus(i + 1, p + i * 28));
				}
			}
		}
		return list;
	}

	// Link

	private static IPEndPoint Target(string? Ip)
	{
		string? address = string.IsNullOrEmpty(Ip) ? Environment.GetEnvironmentVariable("WTR_SEARCH_ADDRESS") : Ip;
		return new IPEndPoint(string.IsNullOrEmpty(address) ? IPAddress.Broadcast : IPAddress.Parse(address), Port);
	}

	private static byte[] Request(byte Cmd, uint Serial, uint Pswd, ushort Id, byte[]? Payload)
	{
		return Record(w =>
		{
			w.Write(Cmd);
			w.Write(Serial);
			w.Write(Pswd);
			w.Write(Id);
			w.Write(Payload ?? new byte[0]);
		});
	}

	/// <summary>
	/// Answers of the right command and sequence (and serial, where one is named) within Ms; Each
	/// returns false to stop waiting.
	/// </summary>
	private static void Collect(UdpClient udp, byte Cmd, uint Serial, ushort Id, uint Ms, Func<byte, byte[], IPAddress, bool> Each)
	{
		DateTime end = DateTime.UtcNow.AddMilliseconds(Ms);
		for (TimeSpan left = end - DateTime.UtcNow; left > TimeSpan.Zero; left = end - DateTime.UtcNow)
		{
			udp.Client.ReceiveTimeout = Math.Max(1, (int)left.TotalMilliseconds);
			IPEndPoint from = new IPEndPoint(IPAddress.Any, 0);
			byte[] a;
			try
			{
				a = udp.Receive(ref from);
			}
			catch (SocketException)
			{
				continue;
			}
			if (a.Length >= 8 && a[0] == (Cmd | 0x80) && BitConverter.ToUInt16(a, 6) == Id && (Serial == 0 || BitConverter.ToUInt32(a, 2) == Serial))
			{
				byte[] payload = new byte[a.Length - 8];
				Buffer.BlockCopy(a, 8, payload, 0, payload.Length);
				if (!Each(a[1], payload, from.Address))
				{
					return;
				}
			}
		}
	}

	/// <summary>
	/// Every device's ident answer within the search time; null when the request can't be sent.
	/// </summary>
	internal static List<(byte[] Data, IPAddress From)>? Search(string? Ip)
	{
		List<(byte[], IPAddress)> found = new List<(byte[], IPAddress)>();
		lock (Link)
		{
			try
			{
				using UdpClient udp = new UdpClient(0) { EnableBroadcast = true };
				ushort id = ++Seq;
				byte[] req = Request(Ident, 0u, 0u, id, null);
				udp.Send(req, req.Length, Target(Ip));
				Collect(udp, Ident, 0u, id, SearchMs, (code, data, from) =>
				{
					found.Add((data, from));
					return true;
				});
			}
			catch (Exception)
			{
				return null;
			}
		}
		return found;
	}

	/// <summary>
	/// One request to one device, sent again until it answers: its payload, or null with Err set
	/// (Connect when it never answered).
	/// </summary>
	internal static byte[]? Exchange(string? Ip, byte Cmd, uint Serial, uint Pswd, byte[]? Payload, out WtrCfgSrv.ErrCode Err, out IPAddress? From)
	{
		byte[]? result = null;
		byte answer = 0;
		IPAddress? from = null;
		lock (Link)
		{
			try
			{
				using UdpClient udp = new UdpClient(0) { EnableBroadcast = true };
				ushort id = ++Seq;
				byte[] req = Request(Cmd, Serial, Pswd, id, Payload);
				IPEndPoint to = Target(Ip);
				for (uint i = 0; i < Tries && result == null; i++)
				{
					udp.Send(req, req.Length, to);
					Collect(udp, Cmd, Serial, id, AnswerMs, (code, data, address) =>
					{
						answer = code;
						result = data;
						from = address;
						return false;
					});
				}
			}
			catch (Exception)
			{
				result = null;
			}
		}
		From = from;
		Err = result == null ? WtrCfgSrv.ErrCode.Connect : Code(answer);
		return Err == WtrCfgSrv.ErrCode.None ? result : null;
	}
}
