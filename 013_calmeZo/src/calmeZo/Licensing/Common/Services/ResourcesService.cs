using Microsoft.Win32;
using System.Runtime.CompilerServices;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Properties;

namespace calmeZo.Licensing.Common.Services
{
	///<summary>
	/// Service to allow access to resources
	///</summary>
	public class ResourcesService
	{
		/// <summary>
		/// Gets the master certificate.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static byte[] GetMasterCertificate()
		{
			// Returns the certificate bytes built into the assembly resources.
			return Properties.Resources.PROD_MasterCertificate;
		}
	}
}
