// Stand-in for WiTraq ROUTER devices (and a device of other hardware) on the network, and for the
// licence server that their firmware updates ask: it answers Module1's device link on UDP for the
// devices of a data file (devices.txt), keeps and changes their identity, configuration, password,
// firmware and sensors as requests ask, and refuses every licence.
//   mono WtrDeviceStub.exe [--address 127.0.0.1] [--data devices.txt]
//   mono WtrDeviceStub.exe --fir FILE HWNAME HWVERSION FWNAME FWVERSION FWIDENT CFGVERSION   (writes a .fir)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Dalnolix.Wtr.Config;
using Dalnolix.Wtr.Config.Entity;
using static Dalnolix.Wtr.Config.Service.WtrCfgSrv;

namespace WtrDeviceStub;

public sealed class DeviceStub : IDisposable
{
	private sealed class Sensor
	{
		public int Estado, Bateria, Nivel;
		public string Fw = "WTQ-FW", Version = "1.0";
		public uint FwIdent = 10u, HwVersion = 1u;
	}

	private sealed class Upload
	{
		public FirmEty Fw = new FirmEty();
		public byte[] Image = new byte[0];
		public Sensor? Wtq;
		public DateTime Started = DateTime.MaxValue;
	}

	private sealed class Device
	{
		public EqpIdent Id = new EqpIdent { Estado = "Listo" };
		public WtrConfig Cfg = new WtrConfig { IpAutomatica = true, DnsAutomatico = true };
		public Dictionary<uint, Sensor> Sensors = new Dictionary<uint, Sensor>();
		public DateTime Offline;
		public Upload? Up;
	}

	private sealed class Refused : Exception
	{
		public readonly ErrCode Code;

		public Refused(ErrCode code) => Code = code;
	}

	private readonly List<Device> m_Devices;
	private readonly UdpClient m_Udp;
	private readonly DateTime m_Start = DateTime.UtcNow;

	public int Count => m_Devices.Count;

	private DeviceStub(List<Device> devices, string address)
	{
		m_Devices = devices;
		m_Udp = new UdpClient(new IPEndPoint(IPAddress.Parse(address), Module1.Port));
		new Thread(Serve) { IsBackground = true }.Start();
	}

	public static DeviceStub Start(string dataFile, string address = "127.0.0.1") => new DeviceStub(Load(dataFile), address);

	public void Dispose() => m_Udp.Close();

	public static int Main(string[] args)
	{
		if (args.Length == 8 && args[0] == "--fir")
		{
			WriteFir(args[1], args[2], uint.Parse(args[3]), args[4], args[5], uint.Parse(args[6]), uint.Parse(args[7]));
			return 0;
		}
		string Arg(string name, string dft) => args.SkipWhile(a => a != name).Skip(1).FirstOrDefault() ?? dft;
		using DeviceStub stub = Start(Arg("--data", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.txt")), Arg("--address", "127.0.0.1"));
		Console.WriteLine("WiTraq ROUTER stand-in: " + stub.Count + " devices on UDP port " + Module1.Port);
		Thread.Sleep(Timeout.Infinite);
		return 0;
	}

	/// <summary>
	/// A .fir file with a 4 KiB image, for the devices of hardware hw, version hwVersion.
	/// </summary>
	public static void WriteFir(string file, string hw, uint hwVersion, string name, string version, uint ident, uint cfgVersion)
	{
		byte[] image = Enumerable.Range(0, 4096).Select(i => (byte)(i * 7)).ToArray();
		FirmEty fw = new FirmEty
		{
			FwIdent = ident, FwCfgVersion = cfgVersion, FwLen1 = 3072u, FwLen2 = 1024u, FwCsSize = 4096u,
			FwChkSum = Module1.Sum(image, image.Length), FwName = name, FwVersion = version, FwIdioma = "ES",
			FwDescripcion = name + " " + version + " para " + hw, HwName = hw, HwVersion = hwVersion
		};
		File.WriteAllBytes(file, Module1.Record(w =>
		{
			w.Write(Module1.Text.GetBytes("WFIR"));
			w.Write(Module1.FirVersion);
			Module1.WriteFw(w, fw);
			w.Write(image);
		}));
	}

	private static List<Device> Load(string file)
	{
		List<Device> list = new List<Device>();
		foreach (string raw in File.ReadAllLines(file))
		{
			string line = raw.Trim();
			if (line.Length == 0 || line[0] == '#')
			{
				continue;
			}
			if (line == "[device]")
			{
				list.Add(new Device());
				continue;
			}
			Device d = list[list.Count - 1];
			string key = line.Substring(0, line.IndexOf('=')).Trim(), val = line.Substring(line.IndexOf('=') + 1).Trim();
			switch (key)
			{
				case "serial": d.Id.NumSerie = uint.Parse(val); break;
				case "hardware": d.Id.HardwareName = val; break;
				case "hwversion": d.Id.HardwareVersion = uint.Parse(val); break;
				case "hwrevision": d.Id.HardwareRevision = uint.Parse(val); break;
				case "firmware": d.Id.FirmwareName = val; break;
				case "version": d.Id.FirmwareVersion = val; break;
				case "fwident": d.Id.FirmwareIdent = uint.Parse(val); break;
				case "cfgversion": d.Id.ConfigVersion = uint.Parse(val); break;
				case "name": d.Id.Nombre = d.Cfg.NetName = val; break;
				case "password":
					d.Cfg.PswdValue = uint.Parse(val);
					d.Id.PswdEnable = d.Cfg.PswdEnable = d.Cfg.PswdValue != 0;
					break;
				case "setlock": d.Id.SetLock = val == "1"; break;
				case "sensor":
					string[] f = val.Split(',').Select(x => x.Trim()).ToArray();
					d.Cfg.WiTraq.Add(new WtrConfig.WtqConfig { Channel = uint.Parse(f[0]), NumSerie = uint.Parse(f[1]), Name = f[2] });
					d.Sensors[uint.Parse(f[1])] = new Sensor { Estado = int.Parse(f[3]), Bateria = int.Parse(f[4]), Nivel = int.Parse(f[5]) };
					break;
			}
		}
		return list;
	}

	private void Serve()
	{
		while (true)
		{
			IPEndPoint from = new IPEndPoint(IPAddress.Any, 0);
			byte[] req;
			try
			{
				req = m_Udp.Receive(ref from);
			}
			catch (Exception e) when (e is SocketException || e is ObjectDisposedException)
			{
				return;
			}
			if (req.Length < 11)
			{
				continue;
			}
			byte cmd = req[0];
			uint serial = BitConverter.ToUInt32(req, 1), pswd = BitConverter.ToUInt32(req, 5);
			byte[] payload = req.Skip(11).ToArray();
			lock (m_Devices)
			{
				foreach (Device d in m_Devices.Where(x => DateTime.UtcNow >= x.Offline && (serial == 0 ? cmd == Module1.Ident : x.Id.NumSerie == serial)).ToList())
				{
					ErrCode code = ErrCode.None;
					byte[]? data = null;
					try
					{
						data = Handle(d, cmd, pswd, payload);
					}
					catch (Refused r)
					{
						code = r.Code;
					}
					catch (Exception e) when (e is EndOfStreamException || e is ArgumentException || e is NullReferenceException)
					{
						code = ErrCode.Check;
					}
					byte[] answer = Module1.Record(w =>
					{
						w.Write((byte)(cmd | 0x80));
						w.Write(Module1.Code(code));
						w.Write(serial == 0 ? d.Id.NumSerie : serial);
						w.Write(req, 9, 2);
						w.Write(data ?? new byte[0]);
					});
					m_Udp.Send(answer, answer.Length, from);
				}
			}
		}
	}

	private static void Need(bool ok, ErrCode code)
	{
		if (!ok)
		{
			throw new Refused(code);
		}
	}

	private byte[]? Handle(Device d, byte cmd, uint pswd, byte[] payload)
	{
		BinaryReader r = Module1.Reader(payload);
		switch (cmd)
		{
			case Module1.Ident:
				return Module1.Record(w => Module1.WriteIdent(w, d.Id));
			case Module1.WtqList:
				return Module1.Record(w => Module1.WriteWtqs(w, d.Cfg));
			case Module1.WtqSts:
				return Status(d, r.ReadUInt32());
		}
		Need(!d.Cfg.PswdEnable || pswd == d.Cfg.PswdValue, ErrCode.Password);
		switch (cmd)
		{
			case Module1.CfgRd:
				return Module1.CfgBytes(d.Cfg);
			case Module1.CfgWr:
				WtrConfig? cfg = Module1.CfgParse(payload, 0, payload.Length, out ErrCode err);
				Need(cfg != null, err);
				d.Cfg = cfg!;
				d.Id.Nombre = cfg!.NetName;
				d.Id.PswdEnable = cfg.PswdEnable;
				return null;
			case Module1.SetWr:
				Need(!d.Id.SetLock, ErrCode.Eqp);
				d.Id.NumSerie = r.ReadUInt32();
				return null;
			case Module1.FwStart:
				d.Up = Begin(Module1.ReadFw(r), d.Id.HardwareName, d.Id.HardwareVersion, d.Id.FirmwareIdent);
				return null;
			case Module1.WtqFwStart:
				uint sn = r.ReadUInt32();
				Need(d.Cfg.WiTraq.Exists(x => x.NumSerie == sn) && d.Sensors.TryGetValue(sn, out Sensor? s) && s.Estado != 0, ErrCode.NotReady);
				Sensor wtq = d.Sensors[sn];
				d.Up = Begin(Module1.ReadFw(r), "WiTraq", wtq.HwVersion, wtq.FwIdent);
				d.Up.Wtq = wtq;
				return null;
			case Module1.FwData:
			case Module1.WtqFwData:
				Need(d.Up != null, ErrCode.Eqp);
				int off = r.ReadInt32();
				Buffer.BlockCopy(payload, 4, d.Up!.Image, off, payload.Length - 4);
				return null;
			case Module1.FwEnd:
			case Module1.WtqFwEnd:
				Need(d.Up != null && Module1.Sum(d.Up.Image, (int)d.Up.Fw.FwCsSize) == d.Up.Fw.FwChkSum, ErrCode.Check);
				if (d.Up!.Wtq != null)
				{
					d.Up.Started = DateTime.UtcNow;
					return null;
				}
				d.Id.FirmwareName = d.Up.Fw.FwName;
				d.Id.FirmwareVersion = d.Up.Fw.FwVersion;
				d.Id.FirmwareIdent = d.Up.Fw.FwIdent;
				d.Id.ConfigVersion = d.Up.Fw.FwCfgVersion;
				d.Up = null;
				d.Offline = DateTime.UtcNow.AddSeconds(1);
				return null;
			case Module1.WtqFwState:
				Need(d.Up?.Wtq != null && d.Up.Started != DateTime.MaxValue, ErrCode.Eqp);
				if (r.ReadByte() != 0)
				{
					d.Up = null;
					// An abort answers phase 0 and value 0, a phase outside the 1 to 5 that
					// Module1's summary lists for command 13, and it drops the upload without any
					// restart.
					return new byte[2];
				}
				(byte phase, int value) = Phase(d.Up!);
				if (phase == 5)
				{
					Sensor done = d.Up!.Wtq!;
					done.Fw = d.Up.Fw.FwName!;
					done.Version = d.Up.Fw.FwVersion!;
					done.FwIdent = d.Up.Fw.FwIdent;
					d.Up = null;
				}
				return new[] { phase, (byte)value };
		}
		throw new Refused(ErrCode.Eqp);
	}

	/// <summary>
	/// A firmware of another line needs a licence, which this stand-in, as the licence server,
	/// always refuses.
	/// </summary>
	private static Upload Begin(FirmEty fw, string hw, uint hwVersion, uint fwIdent)
	{
		Need(fw.HwName == hw && fw.HwVersion == hwVersion, ErrCode.Hardware);
		// Any firmware ident other than the device's current one is refused with Licence at once;
		// no licence request is made and no licence can pass, so only the current line can be
		// reloaded here.
		Need(fw.FwIdent == fwIdent, ErrCode.Licence);
		return new Upload { Fw = fw, Image = new byte[fw.FwLen1 + fw.FwLen2] };
	}

	/// <summary>
	/// A sensor update: 2 s waiting for the sensor, 1 s sending, then updating and restarting.
	/// </summary>
	private static (byte Phase, int Value) Phase(Upload up)
	{
		double t = (DateTime.UtcNow - up.Started).TotalSeconds;
		return t < 2 ? ((byte)1, 2 - (int)t) : t < 3 ? ((byte)2, (int)((t - 2) * 100)) : t < 3.3 ? ((byte)3, 0) : t < 3.6 ? ((byte)4, 0) : ((byte)5, 0);
	}

	/// <summary>
	/// The live status of the sensor on channel chn, derived from its state and the time.
	/// </summary>
	private byte[] Status(Device d, uint chn)
	{
		WtrConfig.WtqConfig? c = d.Cfg.WiTraq.Find(x => x.Channel == chn);
		Need(c != null, ErrCode.NotReady);
		d.Sensors.TryGetValue(c!.NumSerie, out Sensor? s);
		int sec = (int)(DateTime.UtcNow - m_Start).TotalSeconds;
		int estado = s?.Estado ?? 0;
		int prg = estado == (int)WtqStatus.EState.Transmitiendo ? sec * 10 % 100 : estado >= 1 && estado <= 5 && estado != 2 && estado != 4 ? sec % 30 : 0;
		if (s != null && d.Up?.Wtq == s && d.Up.Started <= DateTime.UtcNow)
		{
			estado = (int)WtqStatus.EState.Actualizando;
			prg = Math.Min(100, (int)((DateTime.UtcNow - d.Up.Started).TotalSeconds * 100 / 3.6));
		}
		bool on = s != null && estado != 0;
		return Module1.Record(w =>
		{
			// The rx bit (2) just flips each second and lk (8) is set for every present sensor;
			// neither comes from real reception.
			w.Write((byte)(on ? 1 | (sec % 2) * 2 | 8 | (estado == (int)WtqStatus.EState.Transmitiendo ? 16 : 0) : 0));
			Module1.Put(w, on ? "WiTraq V" + s!.HwVersion : "", 16);
			Module1.Put(w, on ? s!.Fw + " " + s.Version : "", 24);
			w.Write(s?.HwVersion ?? 0u);
			w.Write(s?.FwIdent ?? 0u);
			// The rssi is derived from the sensor's level alone, for example 50 at level 4 and 80
			// at level 1. The antenna field after it is always 1, whatever Antena the
			// configuration holds.
			w.Write(on ? 50 + (4 - s!.Nivel) * 10 : 0);
			w.Write(on ? 1 : 0);
			w.Write(on ? s!.Nivel : 0);
			w.Write(on ? s!.Bateria : 0);
			w.Write(estado);
			w.Write(prg);
		});
	}
}
