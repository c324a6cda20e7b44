/*
 * Tracks the live status of one sensor on a router's list. The constructor takes the channel from
 * the caller and the serial and name from a raw record, then clears everything else to
 * Desconectado. UpdSet overwrites the status from each polled record, and only a real change sets
 * UdFlg and raises the static OnUpdated. WiTraqStatusMotor calls UpdSet on each sensor, reports
 * progress 5 if any changed, then calls UpdClr on all of them. UdFlg therefore marks changes from
 * the latest round only.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Dalnolix.Wtr.Config.Service;

namespace Dalnolix.Wtr.Config.Entity;

public class WtqStatus : IDisposable
{
	public enum EState
	{
		Desconectado,
		Conectando,
		Conectado,
		Iniciando,
		Listo,
		Midiendo,
		MedicionLista,
		Transmitiendo,
		Desconectando,
		Actualizando
	}

	public delegate void UpdatedHandler();

	private uint m_Channel;

	private uint m_NumSerie;

	private string? m_Name;

	private bool m_InFlg;

	private bool m_RxFlg;

	private bool m_PgFlg;

	private bool m_LkFlg;

	private bool m_TxFlg;

	private bool m_UdFlg;

	private string? m_Hardware;

	private string? m_Firmware;

	private uint m_HwVersion;

	private uint m_FwIdent;

	private int m_RxRssi;

	private int m_RxAntena;

	private int m_RxLevel;

	private int m_Bateria;

	private EState m_Estado;

	private int m_Progreso;

	private uint m_HdFw;

	public uint Channel => m_Channel;

	public uint NumSerie => m_NumSerie;

	public string? Name => m_Name;

	public bool InFlg
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_InFlg;
		}
	}

	public bool RxFlg
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_RxFlg;
		}
	}

	public bool PgFlg
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_PgFlg;
		}
	}

	public bool LkFlg
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_LkFlg;
		}
	}

	public bool TxFlg
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_TxFlg;
		}
	}

	public bool UdFlg
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_UdFlg;
		}
	}

	public string? Hardware => m_Hardware;

	public string HwName => "WiTraq";

	public uint HwVersion => m_HwVersion;

	public string? Firmware => m_Firmware;

	public uint FwIdent => m_FwIdent;

	public int RxRssi => m_RxRssi;

	public int RxAntena => m_RxAntena;

	public int RxLevel => m_RxLevel;

	public int Bateria => m_Bateria;

	public EState Estado => m_Estado;

	public int Progreso => m_Progreso;

	/// <summary>
	/// Synchronized makes the add and remove accessors take a lock, so subscriptions from several
	/// threads are serialized.
	/// </summary>
	[method: MethodImpl(MethodImplOptions.Synchronized)]
	public static event UpdatedHandler? OnUpdated;

	[SpecialName]
	protected static void raise_OnUpdated()
	{
		// Runs on whichever thread called UpdSet; with no subscribers nothing happens.
		OnUpdated?.Invoke();
	}

	/// <summary>
	/// Src must point to at least 28 readable bytes: a 4-byte serial at offset 0, then 24 bytes
	/// that Module1.mstring turns into the name.
	/// </summary>
	internal unsafe WtqStatus(int Chn, void* Src)
	{
		m_Channel = (uint)Chn;
		m_NumSerie = *(uint*)Src;
		m_Name = Module1.mstring((sbyte*)Src + 4, 24);
		m_InFlg = false;
		m_RxFlg = false;
		m_PgFlg = false;
		m_LkFlg = false;
		m_TxFlg = false;
		m_UdFlg = false;
		m_Hardware = "";
		m_HwVersion = 0u;
		m_FwIdent = 0u;
		m_Firmware = "";
		m_RxRssi = 0;
		m_RxAntena = 0;
		m_RxLevel = 0;
		m_Bateria = 0;
		m_Estado = EState.Desconectado;
		m_Progreso = 0;
		m_HdFw = 0u;
	}

	internal void UpdClr()
	{
		m_UdFlg = false;
	}

	/// <summary>
	/// Fills the status from a status record (Module1 gives its layout). A change sets UdFlg and
	/// raises OnUpdated, and is returned.
	/// </summary>
	internal bool UpdSet(BinaryReader Src)
	{
		// The tuple holds every field this method can change, but not UdFlg. Equals compares the
		// fields one by one, and compares strings by value.
		object State() => (m_InFlg, m_RxFlg, m_PgFlg, m_LkFlg, m_TxFlg, m_Hardware, m_Firmware, m_HwVersion, m_FwIdent, m_RxRssi, m_RxAntena, m_RxLevel, m_Bateria, m_Estado, m_Progreso);
		object before = State();
		// One bit per flag: 0x0B sets InFlg, RxFlg and LkFlg and clears PgFlg and TxFlg. Bits with
		// values 32, 64 and 128 are ignored.
		byte flags = Src.ReadByte();
		m_InFlg = (flags & 1) != 0;
		m_RxFlg = (flags & 2) != 0;
		m_PgFlg = (flags & 4) != 0;
		m_LkFlg = (flags & 8) != 0;
		m_TxFlg = (flags & 16) != 0;
		m_Hardware = Module1.Get(Src, 16);
		m_Firmware = Module1.Get(Src, 24);
		// A record that ends early throws EndOfStreamException here or below, after the earlier
		// fields were already replaced.
		m_HwVersion = Src.ReadUInt32();
		m_FwIdent = Src.ReadUInt32();
		m_RxRssi = Src.ReadInt32();
		m_RxAntena = Src.ReadInt32();
		m_RxLevel = Src.ReadInt32();
		m_Bateria = Src.ReadInt32();
		// The cast keeps any integer, even one outside the ten EState values.
		m_Estado = (EState)Src.ReadInt32();
		m_Progreso = Src.ReadInt32();
		if (before.Equals(State()))
		{
			return false;
		}
		m_UdFlg = true;
		raise_OnUpdated();
		return true;
	}

	private void Release()
	{
	}

	protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
	{
		if (disposing)
		{
			Release();
		}
	}

	public void Dispose()
	{
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}
