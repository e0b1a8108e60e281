/*
 * Holds six floats as one value type, with each field hidden from debugger views.
 */
using System.Diagnostics;
using System.Runtime.InteropServices;

/// <summary>
/// Sequential layout keeps the declared field order, and six 4-byte floats at Pack 4 take 24 bytes
/// with no padding.
/// </summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
internal struct FloatSextet
{
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public float Component1;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public float Component2;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public float Component3;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public float Component4;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public float Component5;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public float Component6;
}
