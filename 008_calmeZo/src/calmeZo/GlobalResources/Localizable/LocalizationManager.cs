/*
 * Broadcasts a parameterless notification: calling UpdateControls invokes every handler subscribed
 * to LocalizationEvent.
 */
using System.Runtime.CompilerServices;

namespace calmeZo.GlobalResources.Localizable
{
public static class LocalizationManager
{
	public delegate void LocalizationHandler();

	public static event LocalizationHandler LocalizationEvent;

	[MethodImpl(MethodImplOptions.NoInlining)]
	public static void UpdateControls()
	{
		// With no subscribers the event is null, so this check prevents a NullReferenceException.
		if (LocalizationManager.LocalizationEvent != null)
		{
			LocalizationManager.LocalizationEvent();
		}
	}
}
}
