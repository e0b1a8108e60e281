/*
 * Builds and holds the licensing client. ConfigureClientService picks a database path, marks the
 * machine as a client and opens the local store on that path. It then wires a certificate service
 * over the store and an API service over a signing authenticator, and wraps both in a new
 * LicensingService. The constructor only stores the services it is given. Client is a plain static
 * slot that callers set and read.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using calmeZo.Licensing.Api.Services;
using calmeZo.Licensing.Api.Services.Interfaces;
using calmeZo.Licensing.Client.Base;
using calmeZo.Licensing.Client.Data.Base;
using calmeZo.Licensing.Client.Services.Interfaces;
using calmeZo.Licensing.Common;
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Services;
using calmeZo.Licensing.Models.Extensions;
using calmeZo.Licensing.Models.Schema;
using Serilog;

namespace calmeZo.Licensing.Client.Services
{
    /// <summary>
    /// The piece of LicensingService that starts it: its fields, its constructor and the client
    /// the program configures, and the expiry test, taken from LicensingService.cs, which stays out of the build (it is
    /// another version of the class; see README).
    /// </summary>
    [LicenseProvider(typeof(global::Licensing.CryptoLicenseProvider))]
    public partial class LicensingService
    {
        private readonly IApiService apiService;
        /// <summary>
        /// Because this field is static, each ConfigureClientService call overwrites it, while
        /// every ApiService keeps the authenticator it was given.
        /// </summary>
        private static RestAuthenticator restAuthenticator;
        private readonly ILogger logger;
        private static ILicensingService clientInstance;

        public LicensingService(ICertificateService certificateService, IApiService apiService, ILogger logger)
        {
            this.certificateService = certificateService;
            this.apiService = apiService;
            this.logger = logger;
        }

        public static ILicensingService Client
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get => clientInstance;
            [MethodImpl(MethodImplOptions.NoInlining)]
            set => clientInstance = value;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static ILicensingService ConfigureClientService(ILogger logger, string databaseFilePath = "")
        {
            CertificateService certificateService;
            ApiService apiService;

            // A null or empty path falls back to the client database's default location, so the
            // default "" and null behave alike.
            if (string.IsNullOrEmpty(databaseFilePath))
            {
                databaseFilePath = FileLocationService.ClientLicensingDatabaseFilePath;
            }

            // This is a static setting, so it holds for the whole process, not just the service
            // being built.
            MachineInformationService.MachineType = MachineType.Client;

            LiteDbContext context = new LiteDbContext(databaseFilePath, logger);

            certificateService = new CertificateService(context, logger);
            restAuthenticator = new RestAuthenticator(logger);
            apiService = new ApiService(restAuthenticator, logger);

            return new LicensingService(certificateService, apiService, logger);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private bool IsCertificateExpiring(Certificate license)
        {
            DateTime expiration = license.GetX509Certificate2().NotAfter;
            // A certificate counts as expiring when NotAfter falls strictly before now plus the
            // configured minutes. For example, with 60 minutes at 10:00, a certificate ending
            // 10:30 is expiring, one ending 11:30 is not, and one ending exactly 11:00 is not.
            // NotAfter is in local time, as DateTime.Now is.
            DateTime now = DateTime.Now.AddMinutes(Settings.Instance.MinutesToLicenseExpiration);

            return expiration < now;
        }
    }
}
