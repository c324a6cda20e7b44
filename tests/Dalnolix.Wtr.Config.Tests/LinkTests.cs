/*
 * Tests the WtrCfgSrv network calls: device search, identification, configuration read and write,
 * serial number write and firmware update. Inside the using block of Stand() the tests expect
 * three devices to answer. Outside it, the empty-search test expects none. When a call fails, the
 * test checks the static WtrCfgSrv.LastErrCode, which the service sets after the call. Most tests
 * then call NetIdent again, which refreshes the EqpIdent, to confirm what the device now reports.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using Dalnolix.Wtr.Config.Entity;
using Dalnolix.Wtr.Config.Service;
using Xunit;

namespace Dalnolix.Wtr.Config.Tests;

public class LinkTests : Link
{
	[Fact]
	public void SearchFindsEveryDeviceAtTheSearchAddressAndAtItsOwn()
	{
		using (Stand())
		{
			// The empty search address and the loopback address are both expected to return the
			// same three devices.
			foreach (string ip in new[] { "", "127.0.0.1" })
			{
				// Sorting by serial number fixes the order, so found[0] is the first router and
				// found[2] is the gateway.
				List<EqpIdent> found = WtrCfgSrv.NetSearch(ip)!.Cast<EqpIdent>().OrderBy(e => e.NumSerie).ToList();
				Assert.Equal(new[] { 54100001u, 54100002u, 54200003u }, found.Select(e => e.NumSerie));
				Assert.Equal(("Planta-Norte", "WiTraq ROUTER", "WTR-FW", "1.0", "127.0.0.1", true, true),
					(found[0].Nombre, found[0].HardwareName, found[0].FirmwareName, found[0].FirmwareVersion, found[0].Ip, found[0].PswdEnable, found[0].SetLock));
				Assert.Equal("WiTraq GATEWAY", found[2].HardwareName);
			}
		}
	}

	[Fact]
	public void SearchWithNothingAnsweringIsEmpty()
	{
		Assert.Empty(WtrCfgSrv.NetSearch("")!);
		// Without Stand() in scope nothing answers, so identification fails and LastErrCode
		// becomes Connect.
		Assert.False(WtrCfgSrv.NetIdent(new EqpIdent { NumSerie = Unlocked }, ""));
		Assert.Equal(WtrCfgSrv.ErrCode.Connect, WtrCfgSrv.LastErrCode);
	}

	[Fact]
	public void WrittenConfigurationReadsBackAndRenamesTheDevice()
	{
		using (Stand())
		{
			EqpIdent eqp = Ident(Unlocked);
			WtrConfig cfg = Assert.IsType<WtrConfig>(WtrCfgSrv.CfgRead(eqp, ""));
			cfg.NetName = "Nuevo";
			cfg.IpAutomatica = false;
			cfg.IpAddress = 0x0A01A8C0u;
			cfg.WiTraq.Add(new WtrConfig.WtqConfig { Channel = 5u, NumSerie = 542000077u, Name = "Silo" });
			Assert.True(WtrCfgSrv.CfgWrite(eqp, cfg, ""));
			WtrConfig back = Assert.IsType<WtrConfig>(WtrCfgSrv.CfgRead(eqp, "127.0.0.1"));
			Assert.Equal(("Nuevo", false, 0x0A01A8C0u), (back.NetName, back.IpAutomatica, back.IpAddress));
			Assert.Equal((5u, 542000077u, "Silo"), back.WiTraq.Select(w => (w.Channel, w.NumSerie, w.Name)).Single());
			// NetIdent refreshes eqp from the device, so Nombre now holds the NetName written
			// above.
			Assert.True(WtrCfgSrv.NetIdent(eqp, ""));
			Assert.Equal("Nuevo", eqp.Nombre);
		}
	}

	[Fact]
	public void PasswordIsAskedOnlyWhereTheDeviceHasOne()
	{
		using (Stand())
		{
			// On the locked device, 4321 is refused with Password and 1234 is accepted.
			Assert.Null(WtrCfgSrv.CfgRead(Ident(Locked, 4321u), ""));
			Assert.Equal(WtrCfgSrv.ErrCode.Password, WtrCfgSrv.LastErrCode);
			EqpIdent eqp = Ident(Locked, 1234u);
			Assert.NotNull(WtrCfgSrv.CfgRead(eqp, ""));
			// Clearing PswdEnable on the locked device's ident makes the read fail with Password,
			// even with the right password.
			eqp.PswdEnable = false;
			Assert.Null(WtrCfgSrv.CfgRead(eqp, ""));
			Assert.Equal(WtrCfgSrv.ErrCode.Password, WtrCfgSrv.LastErrCode);
		}
	}

	[Fact]
	public void SerialNumberChangesOnlyWhereNotLocked()
	{
		using (Stand())
		{
			Assert.True(WtrCfgSrv.SetWrite(Ident(Unlocked), 54100077u, 12345678u, ""));
			// A fresh ident holding only the new serial number is found, so the device now answers
			// under 54100077.
			EqpIdent moved = new EqpIdent { NumSerie = 54100077u };
			Assert.True(WtrCfgSrv.NetIdent(moved, ""));
			Assert.Equal("Planta-Sur", moved.Nombre);
			// The locked device refuses the serial change with Eqp, even with its right password.
			Assert.False(WtrCfgSrv.SetWrite(Ident(Locked, 1234u), 54100078u, 0u, ""));
			Assert.Equal(WtrCfgSrv.ErrCode.Eqp, WtrCfgSrv.LastErrCode);
		}
	}

	[Fact]
	public void FirmwareOfTheSameLineUpdatesTheRouter()
	{
		using (Stand())
		{
			EqpIdent eqp = Ident(Locked, 1234u);
			List<int> progress = new List<int>();
			Assert.True(WtrCfgSrv.FirmwareUpdate(eqp, Firmware("WiTraq ROUTER", "1.1", 1u), Worker(progress), ""));
			Assert.Equal(new[] { 0, 25, 50, 75, 100, 1000 }, progress);
			Assert.True(WtrCfgSrv.NetIdent(eqp, ""));
			// FirmwareIdent now equals the line number 1 that was passed to Firmware.
			Assert.Equal(("WTR-FW", "1.1", 1u), (eqp.FirmwareName, eqp.FirmwareVersion, eqp.FirmwareIdent));
		}
	}

	[Theory]
	[InlineData("WiTraq ROUTER", 2u, false, WtrCfgSrv.ErrCode.Licence)]
	[InlineData("WiTraq GATEWAY", 1u, false, WtrCfgSrv.ErrCode.Hardware)]
	[InlineData("WiTraq ROUTER", 1u, true, WtrCfgSrv.ErrCode.Cancel)]
	public void RefusedOrCancelledFirmwareUpdateGivesItsCode(string hw, uint line, bool cancel, WtrCfgSrv.ErrCode code)
	{
		using (Stand())
		{
			EqpIdent eqp = Ident(Unlocked);
			BackgroundWorker bw = Worker(new List<int>());
			if (cancel)
			{
				// Cancelling before the call starts makes FirmwareUpdate return false with Cancel.
				bw.CancelAsync();
			}
			Assert.False(WtrCfgSrv.FirmwareUpdate(eqp, Firmware(hw, "2.0", line), bw, ""));
			Assert.Equal(code, WtrCfgSrv.LastErrCode);
			// After any refusal the device still reports version 1.0.
			Assert.True(WtrCfgSrv.NetIdent(eqp, ""));
			Assert.Equal("1.0", eqp.FirmwareVersion);
		}
	}
}
