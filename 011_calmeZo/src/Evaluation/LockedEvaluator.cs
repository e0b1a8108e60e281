namespace Evaluation;

using System.Runtime.CompilerServices;
using System.Threading;

using Licensing;

internal class LockedEvaluator
{
	[MethodImpl(MethodImplOptions.NoInlining)]
	public static string EvaluateLocked(bool option1, bool option2, bool option3, bool option4, bool option5, bool option6)
	{
		object obj = CryptoLicenseProvider.SyncRoot;
		bool flag = false;
		string result;
		try
		{
			// Refresh and evaluation share one lock, so state cannot change between them.
			Monitor.Enter(obj, ref flag);
			CryptoLicenseProvider.RefreshLicenseState(false);
			// Note the order: option2 is passed fourth.
			result = CryptoLicenseProvider.Evaluate(option1, option3, option4, option2, option5, option6);
		}
		finally
		{
			if (flag)
			{
				Monitor.Exit(obj);
			}
		}
		return result;
	}
}
