/*
 * Value struct pairing a 64-bit start and end offset with a version, two Tokens, a Descriptor and
 * integer width and height, with every field hidden from debugger views.
 */
using System.Diagnostics;

internal struct SpanRecord
{
	/// <summary>
	/// The offsets are long, so they can hold positions beyond the int range.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public long StartOffset;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public long EndOffset;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public int Version;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public Token FirstItem;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public Token SecondItem;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public Descriptor Descriptor;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public int Width;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	public int Height;
}
