/*
 * Internal exception for a module that failed to load; it adds no state to System.Exception.
 */
using System;
using System.Runtime.Serialization;

namespace RuntimeSupport;

[Serializable]
internal class ModuleLoadException : System.Exception
{
	/// <summary>
	/// Message prefix for a failure raised while the first failure was being handled.
	/// </summary>
	public const string Nested = "A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n";

	protected ModuleLoadException(SerializationInfo info, StreamingContext context)
		: base(info, context)
	{
	}

	public ModuleLoadException(string message, System.Exception innerException)
		: base(message, innerException)
	{
	}

	public ModuleLoadException(string message)
		: base(message)
	{
	}
}
