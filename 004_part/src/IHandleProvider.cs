/// <summary>
/// Declares one method that hands callers a ResourceHandle.
/// </summary>
internal interface IHandleProvider
{
	ResourceHandle GetHandle();
}
