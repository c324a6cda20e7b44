/*
 * Internal exception with no message of its own, and only a parameterless and a serialization
 * constructor.
 */
using System;
using System.Runtime.Serialization;

namespace RuntimeSupport;

[Serializable]
internal class OpenMPWithMultipleAppdomainsException : System.Exception
{
	protected OpenMPWithMultipleAppdomainsException(SerializationInfo info, StreamingContext context)
		: base(info, context)
	{
	}

	public OpenMPWithMultipleAppdomainsException()
	{
	}
}
