/*
 * Assembly attribute that may repeat; its constructor ignores the string argument.
 */
using System;

namespace vc.cppcli.attributes.l;

[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
internal class CppInlineNamespaceAttribute : Attribute
{
	public CppInlineNamespaceAttribute(string A_0)
	{
	}
}
