/*
 * Describes a firmware file: its identity, config version, the lengths FwLen1 and FwLen2, checksum
 * size and value, key, name strings, target hardware, and LicSn with LicValue.
 * WtrCfgSrv.FirmwareLoad returns one from Module1.FirRead and keeps the file image apart from it.
 * Both firmware updates write it into their start request through Module1.WriteFw. The constructor
 * zeroes every number, empties every string and leaves LicValue null. Disposing releases nothing.
 */
using System;
using System.Runtime.InteropServices;

namespace Dalnolix.Wtr.Config.Entity;

public class FirmEty : IDisposable
{
	private uint m_FwIdent;

	private uint m_FwCfgVersion;

	private uint m_FwLen1;

	private uint m_FwLen2;

	private uint m_FwCsSize;

	private uint m_FwChkSum;

	private uint m_FwKey;

	private string? m_FwName;

	private string? m_FwVersion;

	private string? m_FwIdioma;

	private string? m_FwDescripcion;

	private string? m_HwName;

	private uint m_HwVersion;

	private uint m_LicSn;

	/// <summary>
	/// Null until something assigns it, so check it before indexing.
	/// </summary>
	private ushort[]? m_LicValue;

	public uint FwIdent
	{
		get
		{
			return m_FwIdent;
		}
		set
		{
			m_FwIdent = value;
		}
	}

	public uint FwCfgVersion
	{
		get
		{
			return m_FwCfgVersion;
		}
		set
		{
			m_FwCfgVersion = value;
		}
	}

	public uint FwLen1
	{
		get
		{
			return m_FwLen1;
		}
		set
		{
			m_FwLen1 = value;
		}
	}

	public uint FwLen2
	{
		get
		{
			return m_FwLen2;
		}
		set
		{
			m_FwLen2 = value;
		}
	}

	public uint FwCsSize
	{
		get
		{
			return m_FwCsSize;
		}
		set
		{
			m_FwCsSize = value;
		}
	}

	public uint FwChkSum
	{
		get
		{
			return m_FwChkSum;
		}
		set
		{
			m_FwChkSum = value;
		}
	}

	public uint FwKey
	{
		get
		{
			return m_FwKey;
		}
		set
		{
			m_FwKey = value;
		}
	}

	public string? FwName
	{
		get
		{
			return m_FwName;
		}
		set
		{
			m_FwName = value;
		}
	}

	public string? FwVersion
	{
		get
		{
			return m_FwVersion;
		}
		set
		{
			m_FwVersion = value;
		}
	}

	public string? FwIdioma
	{
		get
		{
			return m_FwIdioma;
		}
		set
		{
			m_FwIdioma = value;
		}
	}

	public string? FwDescripcion
	{
		get
		{
			return m_FwDescripcion;
		}
		set
		{
			m_FwDescripcion = value;
		}
	}

	public string? HwName
	{
		get
		{
			return m_HwName;
		}
		set
		{
			m_HwName = value;
		}
	}

	public uint HwVersion
	{
		get
		{
			return m_HwVersion;
		}
		set
		{
			m_HwVersion = value;
		}
	}

	public uint LicSn
	{
		get
		{
			return m_LicSn;
		}
		set
		{
			m_LicSn = value;
		}
	}

	public ushort[]? LicValue
	{
		get
		{
			return m_LicValue;
		}
		set
		{
			m_LicValue = value;
		}
	}

	public FirmEty()
	{
		m_FwIdent = 0u;
		m_FwCfgVersion = 0u;
		m_FwLen1 = 0u;
		m_FwLen2 = 0u;
		m_FwCsSize = 0u;
		m_FwChkSum = 0u;
		m_FwKey = 0u;
		m_FwName = "";
		m_FwVersion = "";
		m_FwIdioma = "";
		m_FwDescripcion = "";
		m_HwName = "";
		m_HwVersion = 0u;
		m_LicSn = 0u;
		m_LicValue = null;
	}

	/// <summary>
	/// Nothing to free here; a subclass can override this hook.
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
