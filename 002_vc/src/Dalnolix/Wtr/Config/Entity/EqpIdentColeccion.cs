/*
 * Read-only, index-ordered list of EqpIdent for callers. Only code in this assembly adds to it, as
 * NetSearch does once for each device that answered with a readable identity.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace Dalnolix.Wtr.Config.Entity;

public class EqpIdentColeccion : ReadOnlyCollectionBase
{
	/// <summary>
	/// Casts the stored item; an index outside 0..Count-1 throws ArgumentOutOfRangeException.
	/// </summary>
	public EqpIdent this[int Index] => (EqpIdent)InnerList[Index];

	public int IndexOf(EqpIdent Value)
	{
		// Matches by reference, since EqpIdent does not override Equals; returns -1 when absent.
		return InnerList.IndexOf(Value);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	public bool Contains(EqpIdent Value)
	{
		return InnerList.Contains(Value);
	}

	internal int Add(EqpIdent Value)
	{
		return InnerList.Add(Value);
	}

	protected void OnInsert(int Index, object Value)
	{
		if (Value.GetType() != typeof(EqpIdent))
		{
			throw new ArgumentException("Value must be of type EqpIdent.", "Value");
		}
	}

	protected void OnRemove(int Index, object Value)
	{
		if (Value.GetType() != typeof(EqpIdent))
		{
			throw new ArgumentException("Value must be of type EqpIdent.", "Value");
		}
	}

	protected void OnSet(int Index, object oldValue, object newValue)
	{
		if (newValue.GetType() != typeof(EqpIdent))
		{
			throw new ArgumentException("newValue must be of type EqpIdent.", "newValue");
		}
	}

	protected void OnValidate(object Value)
	{
		if (Value.GetType() != typeof(EqpIdent))
		{
			throw new ArgumentException("Value must be of type EqpIdent.", "Value");
		}
	}
}
