/*
 * Holds a router's editable configuration: password, network name, automatic or fixed IP settings,
 * automatic or three listed DNS servers, antenna choice, and the sensors it serves.
 * WtrCfgSrv.CfgWrite turns it into bytes with Module1.CfgBytes for a device, or writes it to a
 * .cfx file through Module1.CfxWrite. No constructor sets fields, so a new instance starts with
 * false, zero, a null NetName and EAnt.Auto. Disposing releases nothing.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Dalnolix.Wtr.Config.Entity;

public class WtrConfig : EqpConfig, IDisposable
{
	/// <summary>
	/// Auto is value 0, the default an unset Antena takes.
	/// </summary>
	public enum EAnt
	{
		Auto,
		Externa,
		Interna
	}

	/// <summary>
	/// Mirrors the channel, serial and name that WtqStatus reads from a router's list.
	/// </summary>
	public class WtqConfig
	{
		private uint m_Channel;

		private uint m_NumSerie;

		private string? m_Name;

		public uint Channel
		{
			get
			{
				return m_Channel;
			}
			set
			{
				m_Channel = value;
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

		public string? Name
		{
			get
			{
				return m_Name;
			}
			set
			{
				m_Name = value;
			}
		}
	}

	private bool m_PswdEnable;

	private uint m_PswdValue;

	private string? m_NetName;

	private bool m_IpAutomatica;

	private uint m_IpAddress;

	private uint m_SubnetMask;

	private uint m_DefaultGateway;

	private bool m_DnsAutomatico;

	private uint m_Dns1;

	private uint m_Dns2;

	private uint m_Dns3;

	private EAnt m_Antena;

	private List<WtqConfig> m_WiTraq = new List<WtqConfig>();

	public bool PswdEnable
	{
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

	public string? NetName
	{
		get
		{
			return m_NetName;
		}
		set
		{
			m_NetName = value;
		}
	}

	public bool IpAutomatica
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_IpAutomatica;
		}
		[param: MarshalAs(UnmanagedType.U1)]
		set
		{
			m_IpAutomatica = value;
		}
	}

	public uint IpAddress
	{
		get
		{
			return m_IpAddress;
		}
		set
		{
			m_IpAddress = value;
		}
	}

	public uint SubnetMask
	{
		get
		{
			return m_SubnetMask;
		}
		set
		{
			m_SubnetMask = value;
		}
	}

	public uint DefaultGateway
	{
		get
		{
			return m_DefaultGateway;
		}
		set
		{
			m_DefaultGateway = value;
		}
	}

	public bool DnsAutomatico
	{
		[return: MarshalAs(UnmanagedType.U1)]
		get
		{
			return m_DnsAutomatico;
		}
		[param: MarshalAs(UnmanagedType.U1)]
		set
		{
			m_DnsAutomatico = value;
		}
	}

	public uint Dns1
	{
		get
		{
			return m_Dns1;
		}
		set
		{
			m_Dns1 = value;
		}
	}

	public uint Dns2
	{
		get
		{
			return m_Dns2;
		}
		set
		{
			m_Dns2 = value;
		}
	}

	public uint Dns3
	{
		get
		{
			return m_Dns3;
		}
		set
		{
			m_Dns3 = value;
		}
	}

	public EAnt Antena
	{
		get
		{
			return m_Antena;
		}
		set
		{
			m_Antena = value;
		}
	}

	/// <summary>
	/// Read-only list reference that starts empty; the editor fills and reads it.
	/// </summary>
	public List<WtqConfig> WiTraq => m_WiTraq;

	private void Release()
	{
	}

	/// <summary>
	/// Release is empty, so both branches do nothing.
	/// </summary>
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
