/*
 * Holds one device's identity: hardware and firmware names and versions, config version, address,
 * serial number, password settings and a lock flag. WtrCfgSrv.NetSearch and NetIdent fill it
 * through Module1.ReadIdent, then set Ip from the address that answered. Requests send PswdValue
 * only while PswdEnable is true. The constructor starts strings empty, numbers at zero and the
 * password disabled, while SetLock starts true. Disposing releases nothing.
 */
using System;
using System.Runtime.InteropServices;

namespace Dalnolix.Wtr.Config.Entity;

public class EqpIdent : IDisposable
{
	private string? m_HardwareName;

	private uint m_HardwareVersion;

	private uint m_HardwareRevision;

	private string? m_FirmwareName;

	private string? m_FirmwareVersion;

	private uint m_FirmwareIdent;

	private uint m_ConfigVersion;

	private string? m_Ip;

	private string? m_Nombre;

	private string? m_Estado;

	private uint m_NumSerie;

	private bool m_PswdEnable;

	/// <summary>
	/// Goes out with each request only while PswdEnable is true; otherwise zero is sent in its
	/// place.
	/// </summary>
	private uint m_PswdValue;

	private bool m_SetLock;

	public string HardwareName
	{
		get
		{
			return m_HardwareName;
		}
		set
		{
			m_HardwareName = value;
		}
	}

	public uint HardwareVersion
	{
		get
		{
			return m_HardwareVersion;
		}
		set
		{
			m_HardwareVersion = value;
		}
	}

	public uint HardwareRevision
	{
		get
		{
			return m_HardwareRevision;
		}
		set
		{
			m_HardwareRevision = value;
		}
	}

	public string? FirmwareName
	{
		get
		{
			return m_FirmwareName;
		}
		set
		{
			m_FirmwareName = value;
		}
	}

	public string? FirmwareVersion
	{
		get
		{
			return m_FirmwareVersion;
		}
		set
		{
			m_FirmwareVersion = value;
		}
	}

	public uint FirmwareIdent
	{
		get
		{
			return m_FirmwareIdent;
		}
		set
		{
			m_FirmwareIdent = value;
		}
	}

	public uint ConfigVersion
	{
		get
		{
			return m_ConfigVersion;
		}
		set
		{
			m_ConfigVersion = value;
		}
	}

	public string? Ip
	{
		get
		{
			return m_Ip;
		}
		set
		{
			m_Ip = value;
		}
	}

	public string? Nombre
	{
		get
		{
			return m_Nombre;
		}
		set
		{
			m_Nombre = value;
		}
	}

	public string? Estado
	{
		get
		{
			return m_Estado;
		}
		set
		{
			m_Estado = value;
		}
	}

	public uint NumSerie
	{
		get
		{
			return m_NumSerie;
		}
		set
		{
			m_NumSerie = value;
		}
	}

	public bool PswdEnable
	{
		// U1 marshals the bool as a single byte for native callers.
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_PswdEnable;
		}
		[param: MarshalAs(UnmanagedType.U1)]
		set
		{
			m_PswdEnable = value;
		}
	}

	public uint PswdValue
	{
		get
		{
			return m_PswdValue;
		}
		set
		{
			m_PswdValue = value;
		}
	}

	public bool SetLock
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_SetLock;
		}
		[param: MarshalAs(UnmanagedType.U1)]
		set
		{
			m_SetLock = value;
		}
	}

	public EqpIdent()
	{
		m_HardwareName = "";
		m_HardwareVersion = 0u;
		m_HardwareRevision = 0u;
		m_FirmwareName = "";
		m_FirmwareVersion = "";
		m_FirmwareIdent = 0u;
		m_ConfigVersion = 0u;
		m_Ip = "";
		m_Nombre = "";
		m_Estado = "";
		m_NumSerie = 0u;
		m_PswdEnable = false;
		m_PswdValue = 0u;
		m_SetLock = true;
	}

	/// <summary>
	/// Empty hook that Dispose() calls with true, so a subclass holding resources overrides it.
	/// </summary>
	protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
	{
	}

	public void Dispose()
	{
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}
