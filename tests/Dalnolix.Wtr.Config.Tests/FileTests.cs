/*
 * Writes a configuration with two sensors through the service and reads it back, then damages
 * copies of that .cfx file and of a generated .fir file to check which code each failure leaves in
 * WtrCfgSrv.LastErrCode. It also checks that a default configuration is given only for config
 * version 1. Each test works in its own temporary folder from Link, which Dispose deletes.
 */
using System;
using System.IO;
using Dalnolix.Wtr.Config.Entity;
using Dalnolix.Wtr.Config.Service;
using Xunit;

namespace Dalnolix.Wtr.Config.Tests;

public class FileTests : Link
{
	private string Cfx()
	{
		// The name has letters outside ASCII, so the test also checks that they come back as
		// written.
		WtrConfig cfg = new WtrConfig
		{
			NetName = "Planta-Ñandú", IpAutomatica = false, IpAddress = 0x0A01A8C0u, SubnetMask = 0x00FFFFFFu,
			DefaultGateway = 0x0101A8C0u, DnsAutomatico = false, Dns1 = 1u, Dns2 = 2u, Dns3 = 3u,
			Antena = WtrConfig.EAnt.Externa, PswdEnable = true, PswdValue = 99999999u
		};
		cfg.WiTraq.Add(new WtrConfig.WtqConfig { Channel = 3u, NumSerie = 542000003u, Name = "Caldera" });
		// Channel 32 is the last one the record holds. A name field is 24 bytes and Put keeps the
		// last one NUL, so 23 characters is the longest name that comes back whole.
		cfg.WiTraq.Add(new WtrConfig.WtqConfig { Channel = 32u, NumSerie = 542099999u, Name = "Tanque de 23 caracteres" });
		string file = Path.Combine(Dir, "a.cfx");
		Assert.True(WtrCfgSrv.CfgWrite(file, cfg));
		return file;
	}

	[Fact]
	public void ConfigurationWithSensorsComesBackWhole()
	{
		WtrConfig cfg = Assert.IsType<WtrConfig>(WtrCfgSrv.CfgRead(Cfx()));
		Assert.Equal(WtrCfgSrv.ErrCode.None, WtrCfgSrv.LastErrCode);
		Assert.Equal(("Planta-Ñandú", false, 0x0A01A8C0u, 0x00FFFFFFu, 0x0101A8C0u, false, 1u, 2u, 3u),
			(cfg.NetName, cfg.IpAutomatica, cfg.IpAddress, cfg.SubnetMask, cfg.DefaultGateway, cfg.DnsAutomatico, cfg.Dns1, cfg.Dns2, cfg.Dns3));
		Assert.Equal((WtrConfig.EAnt.Externa, true, 99999999u), (cfg.Antena, cfg.PswdEnable, cfg.PswdValue));
		Assert.Equal(new (uint, uint, string?)[] { (3u, 542000003u, "Caldera"), (32u, 542099999u, "Tanque de 23 caracteres") },
			cfg.WiTraq.ConvertAll(w => (w.Channel, w.NumSerie, w.Name)));
	}

	[Theory]
	[InlineData("missing", WtrCfgSrv.ErrCode.ReadWrite)]
	[InlineData("damaged", WtrCfgSrv.ErrCode.Check)]
	[InlineData("short", WtrCfgSrv.ErrCode.Check)]
	[InlineData("newer", WtrCfgSrv.ErrCode.Version)]
	public void BadConfigurationFileGivesItsCode(string how, WtrCfgSrv.ErrCode code)
	{
		string file = Cfx();
		byte[] b = File.ReadAllBytes(file);
		switch (how)
		{
			case "missing": file += ".none"; break;
			// Byte 20 lies in the 16-byte net name field, which runs from byte 8 to 23, so the
			// trailing sum no longer matches.
			case "damaged": b[20] ^= 0x40; break;
			// The 5 is not the sum of the eight bytes before it, so the sum check fails before any
			// record is read.
			case "short": b = Module1.Record(w => { w.Write(Module1.Text.GetBytes("WCFX")); w.Write(1u); w.Write(5u); }); break;
			case "newer":
				// Raising the version byte to 2 and writing the sum again leaves the version check
				// as the only failure.
				b[4] = 2;
				Array.Copy(BitConverter.GetBytes(Module1.Sum(b, b.Length - 4)), 0, b, b.Length - 4, 4);
				break;
		}
		File.WriteAllBytes(Path.Combine(Dir, "a.cfx"), b);
		Assert.Null(WtrCfgSrv.CfgRead(file));
		Assert.Equal(code, WtrCfgSrv.LastErrCode);
	}

	[Fact]
	public void FirmwareFileLoadsWithItsFields()
	{
		FirmEty fw = Firmware("WiTraq ROUTER", "1.1", 1u);
		Assert.Equal(WtrCfgSrv.ErrCode.None, WtrCfgSrv.LastErrCode);
		Assert.Equal(("WTR-FW", "1.1", "ES", "WTR-FW 1.1 para WiTraq ROUTER", "WiTraq ROUTER", 1u),
			(fw.FwName, fw.FwVersion, fw.FwIdioma, fw.FwDescripcion, fw.HwName, fw.HwVersion));
		Assert.Equal((1u, 1u, 3072u, 1024u, 4096u), (fw.FwIdent, fw.FwCfgVersion, fw.FwLen1, fw.FwLen2, fw.FwCsSize));
		Assert.Equal(0u, fw.LicSn);
	}

	/// <summary>
	/// The .fir header runs from byte 8 to 261, so 300 is in the image and breaks its checksum.
	/// Flipping 0x03 at 4 turns format version 1 into 2. Flipping 0x20 at 0 changes the mark.
	/// </summary>
	[Theory]
	[InlineData(300, 0x01, WtrCfgSrv.ErrCode.Check)]
	[InlineData(4, 0x03, WtrCfgSrv.ErrCode.Version)]
	[InlineData(0, 0x20, WtrCfgSrv.ErrCode.Check)]
	public void BadFirmwareFileGivesItsCode(int at, byte flip, WtrCfgSrv.ErrCode code)
	{
		Firmware("WiTraq ROUTER", "1.1", 1u);
		string file = Path.Combine(Dir, "fw.fir");
		byte[] b = File.ReadAllBytes(file);
		b[at] ^= flip;
		File.WriteAllBytes(file, b);
		Assert.Null(WtrCfgSrv.FirmwareLoad(file));
		Assert.Equal(code, WtrCfgSrv.LastErrCode);
	}

	[Fact]
	public void DefaultConfigurationOnlyForSupportedVersion()
	{
		WtrConfig cfg = Assert.IsType<WtrConfig>(WtrCfgSrv.CfgDflt(1u));
		Assert.Empty(cfg.WiTraq);
		Assert.True(WtrCfgSrv.CfgVersionSupported(1u));
		Assert.Null(WtrCfgSrv.CfgDflt(new EqpIdent { ConfigVersion = 2u }));
		Assert.False(WtrCfgSrv.CfgVersionSupported(2u));
	}
}
