/*
 * Plain value struct holding a count, a Token, flags and two 16-bit fields, with every field
 * hidden from debugger views.
 */
using System.Diagnostics;

internal struct RecordHeader
{
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public int ItemCount;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public Token Item;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public int Flags;

	/// <summary>
	/// Mode and Index are short, so each holds only -32768 to 32767.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public short Mode;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public short Index;
}
