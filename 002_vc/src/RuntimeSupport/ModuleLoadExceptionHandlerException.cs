/*
 * Load failure that keeps two exceptions: the primary one as InnerException and a later one as
 * NestedException. ToString prints both between start and end markers, and serialization stores
 * the nested one under its own key.
 */
using System;
using System.Runtime.Serialization;
using System.Security;

namespace RuntimeSupport;

[Serializable]
internal class ModuleLoadExceptionHandlerException : ModuleLoadException
{
	private System.Exception nestedException;

	/// <summary>
	/// {0} is the type, {1} the message, {2} the primary exception text and {3} the nested
	/// exception text.
	/// </summary>
	private const string formatString = "\n{0}: {1}\n--- Start of primary exception ---\n{2}\n--- End of primary exception ---\n\n--- Start of nested exception ---\n{3}\n--- End of nested exception ---\n";

	protected ModuleLoadExceptionHandlerException(SerializationInfo info, StreamingContext context)
		: base(info, context)
	{
		// The key must match the one GetObjectData writes, or deserialization fails.
		NestedException = (System.Exception)info.GetValue("NestedException", typeof(System.Exception));
	}

	public ModuleLoadExceptionHandlerException(string message, System.Exception innerException, System.Exception nestedException)
		: base(message, innerException)
	{
		NestedException = nestedException;
	}

	public System.Exception NestedException
	{
		get
		{
			return nestedException;
		}
		set
		{
			nestedException = value;
		}
	}

	public override string ToString()
	{
		// A missing exception leaves its section empty.
		string arg = ((base.InnerException == null) ? string.Empty : base.InnerException.ToString());
		string arg2 = ((NestedException == null) ? string.Empty : NestedException.ToString());
		return string.Format(formatString, new object[4]
		{
			GetType(),
			base.Message ?? string.Empty,
			arg ?? string.Empty,
			arg2 ?? string.Empty
		});
	}

	[SecurityCritical]
	public override void GetObjectData(SerializationInfo info, StreamingContext context)
	{
		base.GetObjectData(info, context);
		info.AddValue("NestedException", NestedException, typeof(System.Exception));
	}
}
