/*
 * Tests the sensor-list loop WiTraqStatusMotor and the sensor firmware updates run while that loop
 * is active. Motor runs the loop on a task and polls the reported progress until a condition
 * holds. It then cancels the worker and waits for the loop to end. Sensor data is read from the
 * static WiTraqList. Update starts the sensor update from inside the polling condition, so the
 * loop is still running while the update works.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Dalnolix.Wtr.Config.Entity;
using Dalnolix.Wtr.Config.Service;
using Xunit;

namespace Dalnolix.Wtr.Config.Tests;

public class SensorTests : Link
{
	/// <summary>
	/// Runs the sensor list of the router eqp, as FormWtqList does, until Until holds.
	/// </summary>
	private static void Motor(EqpIdent eqp, Func<List<int>, bool> until)
	{
		List<int> progress = new List<int>();
		BackgroundWorker bw = Worker(progress);
		// The loop runs on its own task because WiTraqStatusMotor keeps running until the worker
		// is cancelled.
		Task motor = Task.Run(() => WtrCfgSrv.WiTraqStatusMotor(eqp, bw, ""));
		Assert.True(SpinWait.SpinUntil(() =>
		{
			// The lock guards the progress list, which is filled from the motor task while this
			// condition reads it.
			lock (progress)
			{
				return until(progress);
			}
		}, 15000));
		bw.CancelAsync();
		// After cancellation the loop must end within 5 seconds and leave no error code.
		Assert.True(motor.Wait(5000));
		Assert.Equal(WtrCfgSrv.ErrCode.None, WtrCfgSrv.LastErrCode);
	}

	private static WtqStatus Sensor(uint serial) => WtrCfgSrv.WiTraqList!.Single(w => w.NumSerie == serial);

	[Fact]
	public void SensorListShowsTheRoutersSensorsAndTheirStatus()
	{
		using (Stand())
		{
			// The test waits until both 4 and 5 have been reported before it reads the sensor
			// list.
			Motor(Ident(Locked), p => p.Contains(4) && p.Contains(5));
			Assert.Equal(new (uint, uint, string?)[] { (1u, 542000011u, "Caldera"), (2u, 542000012u, "Tanque Sur"), (3u, 542000013u, "Bomba") },
				WtrCfgSrv.WiTraqList!.Select(w => (w.Channel, w.NumSerie, w.Name)));
			WtqStatus on = Sensor(542000011u);
			Assert.Equal((true, true, "WTQ-FW 1.0", 80, 4, 1, 50, WtqStatus.EState.Midiendo),
				(on.LkFlg, on.InFlg, on.Firmware, on.Bateria, on.RxLevel, on.RxAntena, on.RxRssi, on.Estado));
			WtqStatus off = Sensor(542000013u);
			Assert.Equal((false, false, WtqStatus.EState.Desconectado), (off.LkFlg, off.InFlg, off.Estado));
		}
	}

	[Fact]
	public void SensorListWithoutRouterEndsWithConnect()
	{
		BackgroundWorker bw = Worker(new List<int>());
		// Without Stand() in scope the call returns by itself, with Connect.
		WtrCfgSrv.WiTraqStatusMotor(new EqpIdent { NumSerie = Locked }, bw, "");
		Assert.Equal(WtrCfgSrv.ErrCode.Connect, WtrCfgSrv.LastErrCode);
	}

	/// <summary>
	/// A sensor update through the running sensor list, as FormWtqFwUpd runs it.
	/// </summary>
	private WtrCfgSrv.ErrCode Update(uint pswd, uint line, List<int> progress)
	{
		EqpIdent eqp = Ident(Locked, pswd);
		WtrCfgSrv.ErrCode? ret = null;
		Motor(eqp, p =>
		{
			// The update starts once, after 4 has been reported, and ret stays set from then on.
			if (ret == null && p.Contains(4))
			{
				ret = WtrCfgSrv.FirmwareUpdate(Sensor(542000011u), eqp, Firmware("WiTraq", "1.1", line), Worker(progress));
			}
			// Polling stops when the update is refused, or when the loop reports the sensor's
			// firmware as changed from 1.0.
			return ret != null && (ret != WtrCfgSrv.ErrCode.None || Sensor(542000011u).Firmware != "WTQ-FW 1.0");
		});
		return ret!.Value;
	}

	[Fact]
	public void SensorFirmwareOfTheSameLineUpdatesTheSensor()
	{
		using (Stand())
		{
			List<int> progress = new List<int>();
			Assert.Equal(WtrCfgSrv.ErrCode.None, Update(1234u, 10u, progress));
			Assert.Equal("WTQ-FW 1.1", Sensor(542000011u).Firmware);
			Assert.Equal(new[] { 10000, 20000, 20025, 20050, 20075, 20100, 30000, 31002 }, progress.Take(8));
			Assert.Contains(progress, p => p > 32000 && p < 32100);
			Assert.Equal(new[] { 33000, 34000 }, progress.Where(p => p >= 33000).Distinct());
		}
	}

	[Theory]
	[InlineData(1234u, 11u, WtrCfgSrv.ErrCode.Licence)]
	[InlineData(4321u, 10u, WtrCfgSrv.ErrCode.Password)]
	public void RefusedSensorFirmwareUpdateGivesItsCode(uint pswd, uint line, WtrCfgSrv.ErrCode code)
	{
		using (Stand())
		{
			Assert.Equal(code, Update(pswd, line, new List<int>()));
			// A refused update leaves the sensor firmware at 1.0.
			Assert.Equal("WTQ-FW 1.0", Sensor(542000011u).Firmware);
		}
	}
}
