/*
 * Extends ResourceHandle and IMarker with a Value method returning T.
 */
using System.Runtime.CompilerServices;

internal interface IValueSource<T> : ResourceHandle, IMarker
{
	[SpecialName]
	T Value();
}
