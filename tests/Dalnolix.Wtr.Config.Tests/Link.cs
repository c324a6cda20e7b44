using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using Dalnolix.Wtr.Config.Entity;
using Dalnolix.Wtr.Config.Service;
using WtrDeviceStub;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Dalnolix.Wtr.Config.Tests;

/// <summary>
/// What the tests on the device link share: the search address, the stand-in's devices and files.
/// </summary>
public abstract class Link : IDisposable
{
	protected const uint Locked = 54100001u, Unlocked = 54100002u;

	protected readonly string Dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

	protected Link()
	{
		Environment.SetEnvironmentVariable("WTR_SEARCH_ADDRESS", "127.0.0.1");
		Directory.CreateDirectory(Dir);
	}

	public void Dispose() => Directory.Delete(Dir, true);

	protected static DeviceStub Stand() => DeviceStub.Start(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.txt"));

	protected static EqpIdent Ident(uint serial, uint? pswd = null)
	{
		EqpIdent eqp = new EqpIdent { NumSerie = serial };
		Assert.True(WtrCfgSrv.NetIdent(eqp, ""));
		if (pswd != null)
		{
			eqp.PswdValue = pswd.Value;
		}
		return eqp;
	}

	/// <summary>
	/// A .fir for the given hardware and line, loaded into the service as the program loads it.
	/// </summary>
	protected FirmEty Firmware(string hw, string version, uint ident)
	{
		string file = Path.Combine(Dir, "fw.fir");
		DeviceStub.WriteFir(file, hw, 1u, hw == "WiTraq" ? "WTQ-FW" : "WTR-FW", version, ident, 1u);
		return WtrCfgSrv.FirmwareLoad(file)!;
	}

	protected static BackgroundWorker Worker(List<int> progress)
	{
		BackgroundWorker bw = new BackgroundWorker { WorkerReportsProgress = true, WorkerSupportsCancellation = true };
		bw.ProgressChanged += (s, e) =>
		{
			lock (progress)
			{
				progress.Add(e.ProgressPercentage);
			}
		};
		return bw;
	}
}
